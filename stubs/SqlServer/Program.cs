// Stands in for: Microsoft SQL Server (the database server the program reaches through System.Data.SqlClient).
// A TDS 7.4 listener on 127.0.0.1 that keeps each database (Initial Catalog) as one SQLite file in a data folder and
// runs the T-SQL it is sent by translating it to SQLite (Sql.cs, Engine.cs, Functions.cs): every answer comes from the data.
//
// Command line:
//   dotnet SqlServerStandIn.dll [--port N] [--data DIR] [--reset] [--database DB] [--load FILE.sql]... [--load-dir DIR] [--load-only]
//     --port N        TCP port on 127.0.0.1 (default 1433)
//     --data DIR      folder of the SQLite files, one DB.sqlite per database (default ./sqlserver-data); a database is
//                     created the first time a login (Initial Catalog) or a USE names it
//     --reset         delete the databases (DIR/*.sqlite) before loading, so the scripts start from nothing
//     --database DB   database of a login that names none, and of a script before its first USE (default master)
//     --load FILE     run a T-SQL script (batches split on GO lines, USE db switches database) before listening; repeatable
//     --load-dir DIR  run every DIR/*.sql in name order (after the --load files)
//     --load-only     run the scripts and exit (exit code 1 when a batch failed) instead of listening
//   e.g. dotnet stubs/SqlServer/bin/Release/net10.0/SqlServerStandIn.dll --port 1433 --data /tmp/zalrevik-db --reset --load-dir database
//   Environment: SQLSTANDIN_TRACE=1 prints every statement as run on SQLite (errors are always printed to stderr).
//
// Connection string that works with Mono's System.Data.SqlClient (no encryption, any user and password):
//   Data Source=127.0.0.1,1433;Initial Catalog=DB;User ID=sa;Password=any;      ("Data Source=127.0.0.1" means port 1433)
//   Integrated Security does not work: Mono's client fails in Kerberos before it reaches any server.
//
// What is understood: SQL batches; RPC (sp_executesql with typed parameters: what SqlCommand with parameters sends);
// transactions (SqlConnection.BeginTransaction, and BEGIN TRAN / COMMIT / ROLLBACK / SAVE TRAN in the text);
// SqlBulkCopy (its metadata queries, INSERT BULK and the rows); errors as SqlException with SQL Server's numbers for
// the common cases (208 invalid object, 207 invalid column, 2627 duplicate key, 515 NULL, 2714 exists, 2812 no procedure);
// row counts (SET NOCOUNT ON honoured); several result sets per batch; USE db.
// T-SQL: [names], dbo./db.dbo./db.. prefixes (another database is ATTACHed), N'…', -- and /* */ comments, GO,
// DECLARE/SET/SELECT @var = …, SET @v += …, IF [NOT] EXISTS / IF … ELSE, BEGIN … END, WHILE/BREAK, BEGIN TRY/CATCH,
// RAISERROR/THROW/PRINT/RETURN, EXEC(@sql), EXEC sp_executesql @sql[, N'@p int', @p = …], sp_rename,
// TOP n / TOP (n) → LIMIT, OFFSET … FETCH NEXT, WITH (NOLOCK) and other hints dropped, COLLATE dropped,
// + on strings (a number and a text add when the text is a number; NULL + text is NULL), ISNULL, GETDATE/GETUTCDATE,
// LEN, DATALENGTH, SUBSTRING, LEFT, RIGHT, CHARINDEX, PATINDEX, REPLICATE, SPACE, STUFF, REVERSE, STR, CONCAT, FORMAT,
// ISNUMERIC, NEWID, YEAR/MONTH/DAY, DATEADD/DATEDIFF/DATEPART/DATENAME, EOMONTH, FLOOR/CEILING/POWER/SQUARE/SIGN,
// ROUND(x, n, f), CONVERT(type, x[, style]) and CAST(x AS type) for int/bigint/bit/decimal/money/float/date/datetime/
// varchar/nvarchar/char (styles 101 103 104 105 108 112 120 121 126 23); CONVERT(varchar, <whole number>) stays a number
// so that comparing it with a number works as in SQL Server. SCOPE_IDENTITY(), @@IDENTITY, IDENT_CURRENT, @@ROWCOUNT,
// @@TRANCOUNT, @@VERSION, DB_NAME(), OBJECT_ID('x') (also 'tempdb..#x'), sys.tables/sys.objects/sys.columns/sys.views/
// sysobjects/sys.databases, INFORMATION_SCHEMA.TABLES/COLUMNS.
// DDL: CREATE TABLE (T-SQL types kept as declared types, a text of n characters refusing a longer value; IDENTITY → INTEGER PRIMARY KEY AUTOINCREMENT; text columns
// compare case-insensitively as SQL Server's default collation; CLUSTERED, WITH (…), ON [PRIMARY] dropped), #temp tables
// (per connection, dropped when the pooled connection is reset), SELECT … INTO, ALTER TABLE ADD col[, col] / DROP COLUMN
// (ALTER COLUMN and constraints change nothing), DROP TABLE [IF EXISTS], CREATE [UNIQUE] INDEX, DROP INDEX, CREATE VIEW,
// TRUNCATE TABLE. DML: INSERT [INTO] … VALUES/SELECT (naming an IDENTITY column is refused, 544, unless SET IDENTITY_INSERT
// is ON for that table on that connection; NULL or DEFAULT there, 339), UPDATE a SET a.x = … FROM t a JOIN …, DELETE a FROM t a JOIN ….
// Stored procedures: CREATE [OR ALTER] / ALTER / DROP PROCEDURE keep the parameters and the body (table tsql_procedures
// of the database, listed in sys.objects as type P); EXEC proc args (by position or @name = value, DEFAULT) and an RPC
// call by name run the body. A 'yyyyMMdd' literal compared with a date column (=, <, >=, BETWEEN …) is that date.
// A linked server that names this machine (its address or host name) is a loopback one: server.db.schema.table and
// OPENQUERY([server], 'query') / OPENQUERY([server-db], 'query') read that database here.
// Not understood: functions of one's own, cursors, table variables, INSERT … EXEC, MERGE, PIVOT,
// FOR XML, linked servers on other machines, output parameters, MARS, encryption.
using System.Net;
using System.Net.Sockets;
using System.Text.RegularExpressions;
using SqlServerStandIn;

var server = new Server { DataDir = "sqlserver-data" };
int port = 1433; bool loadOnly = false, reset = false; var loads = new List<string>();
for (int i = 0; i < args.Length; i++)
{
    switch (args[i])
    {
        case "--port": port = int.Parse(args[++i]); break;
        case "--data": server.DataDir = args[++i]; break;
        case "--database": server.DefaultDatabase = args[++i]; break;
        case "--load": loads.Add(args[++i]); break;
        case "--load-dir": loads.AddRange(Directory.GetFiles(args[++i], "*.sql").OrderBy(f => Path.GetFileName(f), StringComparer.Ordinal)); break;
        case "--load-only": loadOnly = true; break;
        case "--reset": reset = true; break;
        default: Console.Error.WriteLine("unknown argument " + args[i]); return 2;
    }
}
Directory.CreateDirectory(server.DataDir);
if (reset) foreach (var f in Directory.GetFiles(server.DataDir, "*.sqlite*")) File.Delete(f);
int failures = 0;
foreach (var file in loads)
{
    var engine = new Engine(server) { Echo = true }; engine.Login("sa", server.DefaultDatabase);
    var text = File.ReadAllText(file);
    int n = 0;
    foreach (var batch in Regex.Split(text, @"^\s*GO\s*(?:--.*)?$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
    {
        if (string.IsNullOrWhiteSpace(batch)) continue;
        engine.LastError = null;
        engine.ExecuteBatch(batch, null, new TdsWriter(), false);
        n++;
        if (engine.LastError != null) { failures++; Console.Error.WriteLine($"{file}: batch {n}: {engine.LastError}"); }
    }
    engine.Dispose();
    Console.WriteLine($"loaded {file} ({n} batches)");
}
if (loadOnly) return failures > 0 ? 1 : 0;

var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, data in {Path.GetFullPath(server.DataDir)}");
while (true)
{
    var client = listener.AcceptTcpClient();
    client.NoDelay = true;
    new Thread(() =>
    {
        try { new Session(client, server).Run(); }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally { client.Close(); }
    }) { IsBackground = true }.Start();
}
