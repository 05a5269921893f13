// Stands in for: SQL Server's query engine. Runs T-SQL batches statement by statement (DECLARE/SET/IF/WHILE/BEGIN…END
// handled here, the rest translated to SQLite and executed on the database's SQLite file), and writes the results.
using System.Globalization;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

public sealed class Server
{
    public string DataDir = "."; public string DefaultDatabase = "master"; public string Name = "127.0.0.1";
    public string PathOf(string db) => Path.Combine(DataDir, db + ".sqlite");
    public bool Exists(string db) => File.Exists(PathOf(db));
    /// <summary>True when the name (an address or a host name) is this machine's.</summary>
    public bool IsThisMachine(string name)
    {
        try { return name.Equals(System.Net.Dns.GetHostName(), StringComparison.OrdinalIgnoreCase) || System.Net.Dns.GetHostAddresses(name).Any(System.Net.IPAddress.IsLoopback); }
        catch (Exception e) when (e is System.Net.Sockets.SocketException || e is ArgumentException) { return false; }
    }
    public IEnumerable<string> Databases() => Directory.GetFiles(DataDir, "*.sqlite").Select(Path.GetFileNameWithoutExtension).OrderBy(x => x);
}

public sealed class Engine : IDisposable
{
    readonly Server server;
    public string Database = "master"; string loginDatabase = "master";
    readonly Dictionary<string, SqliteConnection> conns = new(StringComparer.OrdinalIgnoreCase);
    SqliteTransaction tx; string txDb; public long TxId; static long txCounter;
    bool nocount, fmtonly; string identityInsert; // the table SET IDENTITY_INSERT … ON holds on this connection
    long lastRowCount;
    // state of a running batch
    TdsWriter w; byte doneToken = 0xFD; (int status, int cmd, long count)? pendingDone;
    Dictionary<string, object> vars;
    string bulkTable; List<string> bulkColumns;
    public string LastError; string lastSql; public bool Echo;
    static readonly bool Trace = Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") == "1";

    public Engine(Server s) { server = s; }

    /// <summary>
    /// The user name is not used and no password is checked: any login opens the named database,
    /// unlike SQL Server, which authenticates the login first.
    /// </summary>
    public void Login(string user, string db) { Database = loginDatabase = db; Conn(db); }

    SqliteConnection Conn(string db)
    {
        if (conns.TryGetValue(db, out var c)) return c;
        Directory.CreateDirectory(server.DataDir);
        // A database with no file yet is created empty on first use, by a login or a USE naming
        // it. SQL Server refuses to open a database that does not exist.
        c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = server.PathOf(db), DefaultTimeout = 30, Pooling = false }.ToString());
        c.Open();
        Functions.Register(c);
        using (var cmd = c.CreateCommand())
        {
            cmd.CommandText = "PRAGMA journal_mode=WAL; PRAGMA busy_timeout=20000;" + SysViews;
            cmd.ExecuteNonQuery();
        }
        conns[db] = c; return c;
    }

    const string SysViews = @"
CREATE TABLE IF NOT EXISTS main.tsql_procedures (name TEXT PRIMARY KEY COLLATE NOCASE, parameters TEXT, body TEXT);
CREATE TEMP VIEW IF NOT EXISTS sys_objects AS
  SELECT name, rowid AS id, rowid AS object_id, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS type, CASE type WHEN 'view' THEN 'VIEW' ELSE 'USER_TABLE' END AS type_desc, 1 AS schema_id
  FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name <> 'tsql_procedures'
  UNION ALL SELECT name, 1000000 + rowid, 1000000 + rowid, 'U', 'USER_TABLE', 1 FROM temp.sqlite_master WHERE type = 'table'
  UNION ALL SELECT name, 2000000 + rowid, 2000000 + rowid, 'P', 'SQL_STORED_PROCEDURE', 1 FROM main.tsql_procedures;
CREATE TEMP VIEW IF NOT EXISTS sys_tables AS SELECT name, object_id, type, type_desc, schema_id FROM sys_objects WHERE type = 'U' AND object_id < 1000000;
CREATE TEMP VIEW IF NOT EXISTS sys_views AS SELECT name, object_id, type, type_desc, schema_id FROM sys_objects WHERE type = 'V';
CREATE TEMP VIEW IF NOT EXISTS sysobjects AS SELECT name, id, type AS xtype, type FROM sys_objects;
CREATE TEMP VIEW IF NOT EXISTS sys_sysobjects AS SELECT * FROM sysobjects;
CREATE TEMP VIEW IF NOT EXISTS INFORMATION_SCHEMA_columns AS
  SELECT 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT,
    CASE WHEN p.""notnull"" = 1 OR p.pk = 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE,
    lower(trim(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END)) AS DATA_TYPE,
    CASE WHEN instr(p.type, '(') > 0 AND lower(p.type) LIKE '%char%' THEN CAST(substr(p.type, instr(p.type, '(') + 1) AS INTEGER)
         WHEN lower(p.type) LIKE '%char%' OR lower(p.type) LIKE '%text%' THEN -1 END AS CHARACTER_MAXIMUM_LENGTH,
    CASE WHEN lower(p.type) LIKE 'decimal%' OR lower(p.type) LIKE 'numeric%' THEN CAST(substr(p.type, instr(p.type, '(') + 1) AS INTEGER) END AS NUMERIC_PRECISION,
    CASE WHEN instr(p.type, ',') > 0 THEN CAST(substr(p.type, instr(p.type, ',') + 1) AS INTEGER) END AS NUMERIC_SCALE
  FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%' AND m.name <> 'tsql_procedures';
CREATE TEMP VIEW IF NOT EXISTS INFORMATION_SCHEMA_tables AS
  SELECT 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE
  FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name <> 'tsql_procedures';
CREATE TEMP VIEW IF NOT EXISTS sys_columns AS
  SELECT o.rowid AS object_id, p.name AS name, p.cid + 1 AS column_id, CASE WHEN p.""notnull"" = 1 THEN 0 ELSE 1 END AS is_nullable,
    CASE WHEN p.pk = 1 AND lower(p.type) = 'integer' AND o.sql LIKE '%AUTOINCREMENT%' THEN 1 ELSE 0 END AS is_identity
  FROM main.sqlite_master o JOIN pragma_table_info(o.name) p WHERE o.type IN ('table','view') AND o.name NOT LIKE 'sqlite%' AND o.name <> 'tsql_procedures';
";

    SqliteConnection Cur => Conn(Database);

    // ------------------------------------------------------------------ transactions
    public void BeginTransaction()
    {
        // A BEGIN TRAN inside an open transaction does nothing, so transactions do not nest here.
        // @@TRANCOUNT reads only 1 or 0, and the first COMMIT ends everything. SQL Server counts
        // nested BEGINs and commits only at the outermost COMMIT.
        if (tx != null) return;
        tx = Cur.BeginTransaction(deferred: false); txDb = Database; TxId = Interlocked.Increment(ref txCounter);
    }
    /// <summary>
    /// A COMMIT with no open transaction passes silently here; SQL Server raises an error for it.
    /// </summary>
    public void Commit() { tx?.Commit(); tx?.Dispose(); tx = null; TxId = 0; }
    public void Rollback(string savepoint = "")
    {
        // A ROLLBACK with no open transaction passes silently here, whereas SQL Server raises an
        // error.
        if (tx == null) return;
        // A name that no SAVE TRAN gave falls through and rolls back the whole transaction. SQL
        // Server raises an error for an unknown savepoint instead.
        if (!string.IsNullOrEmpty(savepoint) && saves.Contains(savepoint)) { tx.Rollback(savepoint); return; }
        tx.Rollback(); tx.Dispose(); tx = null; TxId = 0; saves.Clear();
    }
    readonly HashSet<string> saves = new(StringComparer.OrdinalIgnoreCase);
    public void Save(string name) { if (tx == null) return; tx.Save(name); saves.Add(name); }

    public void ResetConnection()
    {
        Rollback();
        foreach (var c in conns.Values)
        {
            var names = new List<string>();
            using (var cmd = c.CreateCommand()) { cmd.CommandText = "SELECT name FROM temp.sqlite_master WHERE type='table'"; using var r = cmd.ExecuteReader(); while (r.Read()) names.Add(r.GetString(0)); }
            foreach (var n in names) using (var cmd = c.CreateCommand()) { cmd.CommandText = "DROP TABLE temp." + Sql.Quote(n); cmd.ExecuteNonQuery(); }
        }
        Database = loginDatabase; nocount = false; fmtonly = false; identityInsert = null;
    }

    public void Dispose() { try { tx?.Rollback(); } catch { } foreach (var c in conns.Values) c.Dispose(); }

    // ------------------------------------------------------------------ entry points
    public void ExecuteBatch(string sql, Dictionary<string, object> parameters, TdsWriter writer, bool rpc)
    {
        w = writer; doneToken = rpc ? (byte)0xFF : (byte)0xFD; pendingDone = null; tableVars.Clear();
        vars = parameters ?? new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        bool failed = false;
        try
        {
            var toks = Sql.Tokenize(sql); int i = 0;
            var stmts = ParseBlock(toks, ref i, false);
            try { RunList(stmts); } catch (ReturnSignal) { }
        }
        catch (Exception e) when (e is SqlError || e is SqliteException || e is FormatException || e is InvalidCastException || e is OverflowException || e is ArgumentException)
        {
            failed = true;
            FlushDone(true);
            var (num, msg) = MapError(e);
            LastError = num + ": " + msg;
            Console.Error.WriteLine("[sql] error " + num + ": " + msg + "\n   in: " + sql.Replace("\n", " ").Substring(0, Math.Min(sql.Length, 300)) + "\n   as: " + lastSql);
            w.Message(true, num, msg, 16, server.Name);
            pendingDone = (2, 0xC1, 0);
        }
        if (rpc)
        {
            FlushDone(true);
            // The return status is 1 after an error and 0 otherwise. A RETURN n in the batch or
            // procedure never sets it, unlike SQL Server, which sends back the returned value.
            w.B(0x79); w.I32(failed ? 1 : 0);
            w.Done(0xFE, failed ? 2 : 0, 0, 0xE0);
        }
        else
        {
            if (pendingDone == null) pendingDone = (0, 0xC1, 0);
            FlushDone(false);
        }
    }

    static (int, string) MapError(Exception e)
    {
        if (e is SqlError se) return (se.Number, se.Message);
        var m = e is SqliteException sq ? sq.Message.Replace("SQLite Error " + sq.SqliteErrorCode + ": ", "").Trim('\'', ' ', '.') : e.Message;
        if (m.StartsWith("no such table: ")) return (208, "Invalid object name '" + m.Substring(15).Replace("main.", "") + "'.");
        if (m.StartsWith("no such column: ")) return (207, "Invalid column name '" + m.Substring(16) + "'.");
        // Every UNIQUE failure is reported as 2627 on a primary key, without the constraint's
        // name, even when a UNIQUE constraint or unique index was violated. SQL Server names the
        // constraint and uses 2601 for a unique index.
        if (m.StartsWith("UNIQUE constraint failed")) return (2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key (" + m.Substring(24).Trim(':', ' ') + ").");
        if (m.StartsWith("NOT NULL constraint failed")) return (515, "Cannot insert the value NULL into column '" + m.Substring(27).Trim() + "'; column does not allow nulls. INSERT fails.");
        if (m.StartsWith("CHECK constraint failed: truncated ")) return (8152, "String or binary data would be truncated.");
        if (m.Contains("already exists")) return (2714, "There is already an object named " + m.Replace("table ", "").Replace(" already exists", "") + " in the database.");
        // SQLite messages that match none of the cases above keep SQLite's wording under number
        // 50000, where SQL Server would give its own error number.
        return (50000, m);
    }

    public void ExecuteRpc(string proc, List<(string name, object value, bool output)> pars, TdsWriter writer)
    {
        string p = proc.Trim('[', ']'); if (p.Contains('.')) p = p.Substring(p.LastIndexOf('.') + 1).Trim('[', ']');
        if (p.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            var d = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            string stmt = pars.Count > 0 ? System.Convert.ToString(pars[0].value) : "";
            int idx = 0; var defs = pars.Count > 1 ? ParamNames(System.Convert.ToString(pars[1].value)) : new List<string>();
            foreach (var (name, value, _) in pars.Skip(2))
            {
                var n = string.IsNullOrEmpty(name) ? (idx < defs.Count ? defs[idx] : "@p" + idx) : name; idx++;
                d[n.ToLowerInvariant()] = ToSqlite(value);
            }
            ExecuteBatch(stmt, d, writer, true);
            return;
        }
        if (p.Equals("sp_tablecollations_100", StringComparison.OrdinalIgnoreCase) || p.Equals("sp_tablecollations_90", StringComparison.OrdinalIgnoreCase))
        {
            ExecuteBatch("exec sp_tablecollations_100 " + Sql.Lit(System.Convert.ToString(pars[0].value)), null, writer, true);
            return;
        }
        // a stored procedure called by name: the text is EXEC proc @a=…
        var d2 = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        foreach (var (name, value, _) in pars) d2[name.ToLowerInvariant()] = ToSqlite(value);
        // The output flag of each parameter is dropped and no parameter values are returned, so
        // the client never receives the values of OUTPUT parameters, unlike SQL Server.
        ExecuteBatch("EXEC " + proc + " " + string.Join(", ", pars.Select(x => x.name + " = " + x.name)), d2, writer, true);
    }

    static List<string> ParamNames(string defs)
    {
        var r = new List<string>();
        if (string.IsNullOrEmpty(defs)) return r;
        var t = Sql.Nest(Sql.Tokenize(defs));
        foreach (var part in Sql.SplitCommas(t)) if (part.Count > 0 && part[0].Kind == TK.Var) r.Add(part[0].Text);
        return r;
    }

    public static object ToSqlite(object v) => v switch
    {
        null => DBNull.Value,
        bool b => b ? 1L : 0L,
        int i => (long)i,
        short s => (long)s,
        byte b2 => (long)b2,
        decimal m => (double)m,
        float f => (double)f,
        DateTime d => Functions.DateText(d),
        Guid g => g.ToString().ToUpperInvariant(),
        _ => v
    };

    // ------------------------------------------------------------------ parsing into statements
    sealed class Stmt
    {
        public string Kind = "simple"; public List<Tok> Toks; public List<Tok> Cond;
        public Stmt Then, Else; public List<Stmt> Body, Catch;
    }
    sealed class ReturnSignal : Exception { }
    sealed class BreakSignal : Exception { }

    static readonly HashSet<string> StartWords = new(StringComparer.OrdinalIgnoreCase) {
        "SELECT","INSERT","UPDATE","DELETE","CREATE","ALTER","DROP","DECLARE","SET","IF","WHILE","BEGIN","EXEC","EXECUTE","PRINT","RETURN",
        "TRUNCATE","RAISERROR","USE","COMMIT","ROLLBACK","THROW","BREAK","CONTINUE","GO","SAVE","END","ELSE","MERGE" };

    List<Stmt> ParseBlock(List<Tok> t, ref int i, bool untilEnd)
    {
        var r = new List<Stmt>();
        while (i < t.Count)
        {
            // GO is skipped as a separator inside a batch. SQL Server rejects it with a syntax
            // error, since only client tools split batches on GO.
            if (t[i].IsOp(";") || t[i].Is("GO")) { i++; continue; }
            if (t[i].Is("END"))
            {
                if (untilEnd) { i++; if (i < t.Count && (t[i].Is("TRY") || t[i].Is("CATCH"))) i++; return r; }
                i++; continue;
            }
            var s = ParseOne(t, ref i);
            if (s != null) r.Add(s);
        }
        return r;
    }

    Stmt ParseOne(List<Tok> t, ref int i)
    {
        while (i < t.Count && t[i].IsOp(";")) i++;
        if (i >= t.Count) return null;
        var f = t[i];
        if (f.Is("BEGIN") && !(i + 1 < t.Count && (t[i + 1].Is("TRAN") || t[i + 1].Is("TRANSACTION") || t[i + 1].Is("DISTRIBUTED"))))
        {
            if (i + 1 < t.Count && t[i + 1].Is("TRY"))
            {
                i += 2; var body = ParseBlock(t, ref i, true); List<Stmt> c = new();
                if (i + 1 < t.Count && t[i].Is("BEGIN") && t[i + 1].Is("CATCH")) { i += 2; c = ParseBlock(t, ref i, true); }
                return new Stmt { Kind = "try", Body = body, Catch = c };
            }
            i++; return new Stmt { Kind = "block", Body = ParseBlock(t, ref i, true) };
        }
        if (f.Is("IF") || f.Is("WHILE"))
        {
            i++; var cond = new List<Tok>(); int depth = 0;
            while (i < t.Count)
            {
                var x = t[i];
                if (x.IsOp("(")) depth++; else if (x.IsOp(")")) depth--;
                else if (depth == 0 && x.Kind == TK.Word && StartWords.Contains(x.Text) && !x.Is("END") && !x.Is("ELSE") && cond.Count > 0) break;
                cond.Add(x); i++;
            }
            var st = new Stmt { Kind = f.Is("IF") ? "if" : "while", Cond = cond, Then = ParseOne(t, ref i) };
            int j = i; while (j < t.Count && t[j].IsOp(";")) j++;
            if (f.Is("IF") && j < t.Count && t[j].Is("ELSE")) { i = j + 1; st.Else = ParseOne(t, ref i); }
            return st;
        }
        // CREATE / ALTER PROCEDURE: the rest of the batch is the procedure
        if (IsProcHeader(t, i)) { var all = t.GetRange(i, t.Count - i); i = t.Count; return new Stmt { Toks = all }; }
        // simple statement
        var toks = new List<Tok> { f }; i++;
        string first = f.U; int d = 0, caseDepth = 0; bool setSeen = false, selectSeen = first == "SELECT";
        while (i < t.Count)
        {
            var x = t[i];
            if (x.IsOp("(")) d++;
            else if (x.IsOp(")")) d--;
            else if (x.Is("CASE")) caseDepth++;
            else if (x.Is("END") && caseDepth > 0) { caseDepth--; toks.Add(x); i++; continue; }
            if (d == 0 && x.IsOp(";")) { i++; break; }
            if (d == 0 && x.Kind == TK.Word && StartWords.Contains(x.Text))
            {
                bool cont = false; var prev = toks[^1];
                if (x.Is("ELSE") && caseDepth > 0) cont = true;
                else if (x.Is("SELECT") && (prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT") || ((first is "INSERT" or "WITH") && !selectSeen && !toks.Any(k => k.Is("VALUES"))) || (first == "DECLARE" && prev.Is("FOR")))) { cont = true; selectSeen = true; }
                else if (x.Is("SET") && first == "UPDATE" && !setSeen) { cont = true; setSeen = true; }
                else if ((x.Is("DROP") || x.Is("ALTER")) && first == "ALTER" && toks.Count > 1 && !toks[1].Is("PROC") && !toks[1].Is("PROCEDURE")) cont = true;
                else if ((x.Is("EXEC") || x.Is("EXECUTE")) && first == "INSERT") cont = true;
                else if (x.Is("IF") && first == "DROP" && toks.Count == 2) cont = true; // DROP … IF EXISTS
                else if (x.Is("SELECT") && (first == "CREATE" || first == "ALTER") && toks.Count > 1 && (toks[1].Is("VIEW") || toks[1].Is("PROC") || toks[1].Is("PROCEDURE"))) cont = true;
                if (!cont) break;
            }
            toks.Add(x); i++;
        }
        return new Stmt { Toks = toks };
    }

    // ------------------------------------------------------------------ running
    void RunList(List<Stmt> l) { foreach (var s in l) Run(s); }

    void Run(Stmt s)
    {
        switch (s.Kind)
        {
            case "block": RunList(s.Body); return;
            case "if":
                if (Truth(s.Cond)) { if (s.Then != null) Run(s.Then); }
                else if (s.Else != null) Run(s.Else);
                return;
            case "while":
                int guard = 0;
                // A WHILE loop stops without an error after a million passes; SQL Server sets no
                // such limit.
                while (Truth(s.Cond) && guard++ < 1000000) { try { if (s.Then != null) Run(s.Then); } catch (BreakSignal) { break; } }
                return;
            case "try":
                try { RunList(s.Body); }
                catch (Exception e) when (e is SqlError || e is SqliteException)
                {
                    vars["@error_message__sys"] = MapError(e).Item2;
                    RunList(s.Catch);
                }
                return;
        }
        RunSimple(s.Toks);
    }

    bool Truth(List<Tok> cond)
    {
        var v = Scalar("SELECT CASE WHEN " + Translate(cond) + " THEN 1 ELSE 0 END", cond);
        return v is long l && l == 1;
    }

    Sql.Ctx ctx;
    readonly HashSet<string> tableVars = new(StringComparer.OrdinalIgnoreCase);
    string Translate(List<Tok> toks)
    {
        if (tableVars.Count > 0) toks = toks.Select(x => x.Kind == TK.Var && tableVars.Contains(x.Text) ? new Tok(TK.Quoted, x.Text.ToLowerInvariant()) : x).ToList();
        NewCtx().IsDateColumn = IsDateColumn;
        return Sql.Translate(toks, ctx);
    }
    /// <summary>A linked server that names this machine (as a loopback linked server): "server" reaches the current
    /// database, "server-database" (how the program names them) that database; any other name null.</summary>
    string LinkedDatabase(string name)
    {
        // A name counts as a linked server as soon as it resolves to this machine, with or without
        // a database suffix. No sp_addlinkedserver definition is needed, unlike SQL Server.
        for (int k = name.IndexOf('-'); k > 0; k = name.IndexOf('-', k + 1))
            if (server.Exists(name.Substring(k + 1)) && server.IsThisMachine(name.Substring(0, k))) return name.Substring(k + 1);
        return server.IsThisMachine(name) ? Database : null;
    }
    /// <summary>True when a table or view of the database (or a #temp table) has a date column of that name.</summary>
    bool IsDateColumn(string column)
    {
        using var cmd = Cur.CreateCommand();
        cmd.CommandText = "SELECT count(*) FROM (SELECT name FROM main.sqlite_master WHERE type IN ('table','view') UNION ALL SELECT name FROM temp.sqlite_master WHERE type = 'table') m " +
            "JOIN pragma_table_info(m.name) p WHERE p.name = $c COLLATE NOCASE AND (upper(p.type) LIKE '%DATE%' OR upper(p.type) = 'TIME')";
        cmd.Parameters.AddWithValue("$c", column);
        if (tx != null && txDb.Equals(Database, StringComparison.OrdinalIgnoreCase)) cmd.Transaction = tx;
        return (long)cmd.ExecuteScalar() > 0;
    }

    string DatabasesQuery()
    {
        var names = server.Databases().ToList(); if (!names.Contains("master", StringComparer.OrdinalIgnoreCase)) names.Insert(0, "master");
        return string.Join(" UNION ALL ", names.Select((n, k) => "SELECT " + Sql.Lit(n) + " AS name, " + (k + 1) + " AS database_id"));
    }

    SqliteCommand Command(string sql, List<Tok> source)
    {
        foreach (var db in ctx?.Attach ?? new HashSet<string>())
        {
            using var chk = Cur.CreateCommand(); chk.CommandText = "SELECT count(*) FROM pragma_database_list WHERE name = " + Sql.Lit(db);
            if ((long)chk.ExecuteScalar() == 0) { chk.CommandText = "ATTACH DATABASE " + Sql.Lit(server.PathOf(db)) + " AS " + Sql.Quote(db); chk.ExecuteNonQuery(); }
        }
        var cmd = Cur.CreateCommand(); cmd.CommandText = lastSql = sql;
        if (Trace) Console.Error.WriteLine("[sql] " + Database + ": " + sql);
        if (tx != null && txDb.Equals(Database, StringComparison.OrdinalIgnoreCase)) cmd.Transaction = tx;
        var seen = new HashSet<string>();
        foreach (var t in source ?? new List<Tok>())
        {
            if (t.Kind != TK.Var) continue;
            string n = t.Text.StartsWith("@@") ? "@" + t.Text.Substring(2).ToLowerInvariant() + "__sys" : t.Text.ToLowerInvariant();
            if (!seen.Add(n) || !sql.Contains(n)) continue;
            object v = n switch
            {
                "@rowcount__sys" => lastRowCount,
                "@trancount__sys" => tx != null ? 1L : 0L,
                "@fetch_status__sys" => -1L,
                _ => vars.TryGetValue(n, out var x) ? x ?? DBNull.Value : DBNull.Value
            };
            cmd.Parameters.AddWithValue(n, v ?? DBNull.Value);
        }
        return cmd;
    }

    object Scalar(string sql, List<Tok> source)
    {
        using var cmd = Command(sql, source);
        var v = cmd.ExecuteScalar();
        return v;
    }

    static List<Tok> Flat(List<Tok> l) => l; // tokens are kept flat in statements

    void RunSimple(List<Tok> t)
    {
        var f = t[0];
        switch (f.U)
        {
            case "DECLARE": Declare(t); return;
            case "SET": SetStmt(t); return;
            case "USE":
                {
                    var db = t[1].Text; Database = db; Conn(db);
                    FlushDone(true);
                    w.EnvChange(1, db, Database);
                    return;
                }
            case "PRINT":
                {
                    var msg = System.Convert.ToString(Scalar("SELECT " + Translate(t.Skip(1).ToList()), t));
                    if (Echo) Console.WriteLine(msg);
                    FlushDone(true); w.Message(false, 0, msg, 0, server.Name); return;
                }
            case "RETURN": throw new ReturnSignal();
            case "BREAK": throw new BreakSignal();
            // CONTINUE does nothing here, so the statements after it in the loop body still run.
            // SQL Server skips them and goes back to the loop's condition.
            case "CONTINUE": return;
            case "GO": return;
            case "RAISERROR":
                {
                    var args = Sql.SplitCommas(Sql.Nest(t.Skip(1).ToList()).FirstOrDefault(x => x.Kind == TK.Group)?.Items ?? new List<Tok>());
                    var msg = System.Convert.ToString(Scalar("SELECT " + Sql.Render(Sql.Transform(args[0], ctx ?? NewCtx())), t));
                    // Only the first argument and the severity are read. State and the values for
                    // placeholders such as %s or %d are ignored, so the text goes out unformatted,
                    // unlike SQL Server.
                    int sev = args.Count > 1 && int.TryParse(args[1].FirstOrDefault()?.Text, out var sv) ? sv : 16;
                    if (sev > 10) throw new SqlError(50000, msg);
                    FlushDone(true); w.Message(false, 50000, msg, 0, server.Name); return;
                }
            case "THROW":
                {
                    var parts = Sql.SplitCommas(t.Skip(1).ToList());
                    // A bare THROW re-raises the last CATCH message under number 50000, or "Error"
                    // when there was none. SQL Server keeps the original error number and refuses
                    // a bare THROW outside CATCH.
                    if (parts.Count < 2) throw new SqlError(50000, vars.TryGetValue("@error_message__sys", out var em) ? System.Convert.ToString(em) : "Error");
                    throw new SqlError(int.TryParse(parts[0][0].Text, out var n) ? n : 50000, System.Convert.ToString(Scalar("SELECT " + Translate(parts[1]), t)));
                }
            case "BEGIN": BeginTransaction(); return;
            case "COMMIT": Commit(); return;
            case "ROLLBACK": Rollback(t.Count > 2 && t[1].Is("TRAN") || t.Count > 2 && t[1].Is("TRANSACTION") ? t[2].Text : ""); return;
            case "SAVE": Save(t[^1].Text); return;
            case "EXEC": case "EXECUTE": Exec(t); return;
            case "SELECT": Select(t); return;
            case "INSERT": Insert(t); return;
            case "UPDATE": Update(t); return;
            case "DELETE": Delete(t); return;
            case "CREATE" when IsProcHeader(t, 0): case "ALTER" when IsProcHeader(t, 0): DefineProc(t); return;
            case "CREATE": Create(t); return;
            case "ALTER": Alter(t); return;
            case "DROP": Drop(t); return;
            // TRUNCATE TABLE runs as a DELETE, and SQLite keeps AUTOINCREMENT counters across a
            // DELETE. An identity column therefore goes on from its last value, whereas SQL Server
            // resets it to the seed.
            case "TRUNCATE": NonQuery("DELETE FROM " + Translate(t.Skip(2).ToList()), t, 0xC4, false); return;
            case "ELSE": case "END": return;
        }
        NonQuery(Translate(t), t, 0xC1, false);
    }

    Sql.Ctx NewCtx() => ctx = new Sql.Ctx { Database = Database, IsDatabase = server.Exists, DatabasesQuery = DatabasesQuery, LinkedDatabase = LinkedDatabase };

    void Declare(List<Tok> t)
    {
        var nested = Sql.Nest(t.Skip(1).ToList());
        foreach (var part in Sql.SplitCommas(nested))
        {
            if (part.Count == 0 || part[0].Kind != TK.Var) continue;
            string name = part[0].Text.ToLowerInvariant();
            if (part.Count > 1 && part[1].Is("TABLE"))
            {
                // table variable: a temporary table named after the variable
                NonQuery("DROP TABLE IF EXISTS temp." + Sql.Quote(name), null, 0xC6, true);
                var g = part.First(x => x.Kind == TK.Group);
                NonQuery("CREATE TEMP TABLE " + Sql.Quote(name) + " (" + ColumnDefs(g.Items, out _) + ")", null, 0xC6, true);
                tableVars.Add(name);
                continue;
            }
            int eq = part.FindIndex(x => x.IsOp("="));
            vars[name] = eq > 0 ? Eval(Unnest(part.Skip(eq + 1).ToList())) : DBNull.Value;
            // declared type shapes later reads (e.g. datetime)
            if (eq > 0) vars[name] = Shape(part.Skip(1).Take(eq - 1).ToList(), vars[name]);
        }
    }

    object Shape(List<Tok> type, object v)
    {
        if (type.Count == 0 || v is DBNull) return v;
        var tn = type[0].U;
        if (tn is "INT" or "BIGINT" or "SMALLINT" or "TINYINT" or "BIT" or "DECIMAL" or "NUMERIC" or "MONEY" or "FLOAT" or "DATETIME" or "DATE" or "VARCHAR" or "NVARCHAR" or "CHAR" or "NCHAR")
            return Functions.ConvertTo(Sql.Render(type), v, 0) ?? DBNull.Value;
        return v;
    }

    object Eval(List<Tok> expr)
    {
        var nested = Sql.Nest(expr);
        if (nested.Count == 1 && nested[0].Kind == TK.Group && nested[0].Items.Count > 0 && nested[0].Items[0].Is("SELECT"))
            return Scalar(Translate(expr.Skip(1).Take(expr.Count - 2).ToList()), expr) ?? DBNull.Value;
        return Scalar("SELECT " + Translate(expr), expr) ?? DBNull.Value;
    }

    void SetStmt(List<Tok> t)
    {
        if (t.Count > 1 && t[1].Kind == TK.Var)
        {
            string name = t[1].Text.ToLowerInvariant();
            if (t.Count > 2 && t[2].Kind == TK.Op && t[2].Text.Length == 2 && t[2].Text[1] == '=')
            {
                var op = t[2].Text[0].ToString();
                var expr = new List<Tok> { t[1], new Tok(TK.Op, op), new Tok(TK.Group, "()") }; // name op (expr)
                var rest = t.Skip(3).ToList();
                var flat = new List<Tok> { t[1], new Tok(TK.Op, op), new Tok(TK.Op, "(") }; flat.AddRange(rest); flat.Add(new Tok(TK.Op, ")"));
                vars[name] = Eval(flat); return;
            }
            vars[name] = Eval(t.Skip(3).ToList());
            return;
        }
        string opt = t.Count > 1 ? t[1].U : "";
        bool on = t.Count > 2 && t[^1].Is("ON");
        if (opt == "NOCOUNT") nocount = on;
        else if (opt == "FMTONLY") fmtonly = on;
        else if (opt == "IDENTITY_INSERT")
        {
            var table = t.Take(t.Count - 1).Last(x => x.IsName).Text;
            if (on && identityInsert != null && !identityInsert.Equals(table, StringComparison.OrdinalIgnoreCase))
                throw new SqlError(8107, $"IDENTITY_INSERT is already ON for table '{Database}.dbo.{identityInsert}'. Cannot perform SET operation for table '{table}'.");
            if (on) identityInsert = table; else if (table.Equals(identityInsert, StringComparison.OrdinalIgnoreCase)) identityInsert = null;
        }
        // other SET options (ANSI_NULLS, DATEFORMAT, TRANSACTION ISOLATION LEVEL …) change nothing here
    }

    void Exec(List<Tok> t)
    {
        int i = 1;
        // The variable in EXEC @ret = proc is skipped and never assigned, so the procedure's
        // return status is lost, unlike SQL Server.
        if (i < t.Count && t[i].Kind == TK.Var && i + 1 < t.Count && t[i + 1].IsOp("=")) i += 2; // EXEC @ret = proc
        var nested = Sql.Nest(t.Skip(i).ToList());
        if (nested.Count > 0 && nested[0].Kind == TK.Group)
        {
            // EXEC (@sql) / EXEC ('…' + @x)
            var text = System.Convert.ToString(Scalar("SELECT " + Sql.Render(Sql.Transform(nested[0].Items, NewCtx())), t));
            RunNested(text, new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase));
            return;
        }
        // procedure name (possibly db..name / dbo.name)
        int k = i; string proc = "";
        while (k < t.Count && (t[k].IsName || t[k].IsOp("."))) { if (t[k].IsName) proc = t[k].Text; k++; }
        var args = Sql.SplitCommas(Sql.Nest(t.Skip(k).ToList())).Where(a => a.Count > 0).ToList();
        switch (proc.ToLowerInvariant())
        {
            case "sp_executesql":
                {
                    var text = System.Convert.ToString(Eval(Unnest(args[0])));
                    var d = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                    if (args.Count > 1)
                    {
                        var defs = ParamNames(System.Convert.ToString(Eval(Unnest(args[1])))); int idx = 0;
                        foreach (var a in args.Skip(2))
                        {
                            string n; List<Tok> valueToks;
                            if (a.Count > 2 && a[0].Kind == TK.Var && a[1].IsOp("=")) { n = a[0].Text; valueToks = a.Skip(2).ToList(); }
                            else { n = idx < defs.Count ? defs[idx] : "@p" + idx; valueToks = a; }
                            idx++;
                            valueToks = valueToks.Where(x => !x.Is("OUTPUT") && !x.Is("OUT")).ToList();
                            d[n.ToLowerInvariant()] = Eval(Unnest(valueToks));
                        }
                    }
                    RunNested(text, d);
                    return;
                }
            case "sp_tablecollations_100": case "sp_tablecollations_90":
                {
                    var name = System.Convert.ToString(Eval(Unnest(args[0]))).Replace("[", "").Replace("]", "");
                    name = name.Substring(name.LastIndexOf('.') + 1);
                    var schema = name.StartsWith("#") ? "temp" : "main";
                    // Every column is reported with one fixed collation, whatever collation the
                    // column was declared with.
                    Query("SELECT cid + 1 AS colid, name, X'0904D00034' AS tds_collation_100, 'SQL_Latin1_General_CP1_CI_AS' AS collation_name FROM pragma_table_info(" + Sql.Lit(name) + ", " + Sql.Lit(schema) + ") ORDER BY cid", null, false);
                    return;
                }
            case "sp_rename":
                {
                    var from = System.Convert.ToString(Eval(Unnest(args[0]))).Replace("[", "").Replace("]", "").Split('.');
                    var to = System.Convert.ToString(Eval(Unnest(args[1])));
                    // Any third argument, whatever its value, makes this a column rename when the
                    // old name has two parts. SQL Server reads the object type, for example to
                    // rename an index.
                    if (from.Length >= 2 && args.Count > 2) NonQuery("ALTER TABLE " + Sql.Quote(from[^2]) + " RENAME COLUMN " + Sql.Quote(from[^1]) + " TO " + Sql.Quote(to), null, 0xC1, true);
                    else NonQuery("ALTER TABLE " + Sql.Quote(from[^1]) + " RENAME TO " + Sql.Quote(to), null, 0xC1, true);
                    return;
                }
        }
        var def = ProcDefinition(proc) ?? throw new SqlError(2812, "Could not find stored procedure '" + proc + "'.");
        RunNested(def.body, ProcArguments(proc, def.parameters, args));
    }

    static List<Tok> Unnest(List<Tok> nested)
    {
        var r = new List<Tok>();
        foreach (var x in nested)
        {
            if (x.Kind == TK.Group) { r.Add(new Tok(TK.Op, "(")); r.AddRange(Unnest(x.Items)); r.Add(new Tok(TK.Op, ")")); }
            else r.Add(x);
        }
        return r;
    }

    void RunNested(string text, Dictionary<string, object> d)
    {
        var saved = vars; vars = d;
        try { var toks = Sql.Tokenize(text); int i = 0; RunList(ParseBlock(toks, ref i, false)); }
        catch (ReturnSignal) { }
        finally { vars = saved; }
    }

    // ------------------------------------------------------------------ stored procedures
    // Kept in the database's table tsql_procedures: the parameter list and the body as T-SQL text, run on EXEC.
    static bool IsProcHeader(List<Tok> t, int i)
    {
        if (!(t[i].Is("CREATE") || t[i].Is("ALTER"))) return false;
        int k = i + 1; if (k + 1 < t.Count && t[k].Is("OR") && t[k + 1].Is("ALTER")) k += 2;
        return k < t.Count && (t[k].Is("PROC") || t[k].Is("PROCEDURE"));
    }

    static string Text(IEnumerable<Tok> toks) => string.Join(" ", toks.Select(x => x.Kind switch { TK.Str => Sql.Lit(x.Text), TK.Quoted => "[" + x.Text.Replace("]", "]]") + "]", _ => x.Text }));

    void DefineProc(List<Tok> t)
    {
        int k = 1; bool orAlter = t[1].Is("OR"), alter = orAlter || t[0].Is("ALTER");
        k += orAlter ? 3 : 1;
        string name = null;
        while (k < t.Count && ((t[k].IsName && !t[k].Is("AS")) || t[k].IsOp("."))) { if (t[k].IsName) name = t[k].Text; k++; }
        int a = k, d = 0;
        while (a < t.Count && !(d == 0 && t[a].Is("AS") && !t[a - 1].Is("EXECUTE"))) { if (t[a].IsOp("(")) d++; else if (t[a].IsOp(")")) d--; a++; }
        var pars = t.GetRange(k, a - k);
        int with = pars.FindIndex(x => x.Is("WITH")); if (with >= 0) pars = pars.Take(with).ToList(); // WITH RECOMPILE / EXECUTE AS change nothing here
        if (pars.Count > 1 && pars[0].IsOp("(") && pars[^1].IsOp(")")) pars = pars.GetRange(1, pars.Count - 2);
        bool exists = ProcDefinition(name) != null;
        if (exists && !alter) throw new SqlError(2714, "There is already an object named '" + name + "' in the database.");
        if (!exists && alter && !orAlter) throw new SqlError(208, "Invalid object name '" + name + "'.");
        using (var cmd = ProcCommand("INSERT OR REPLACE INTO tsql_procedures (name, parameters, body) VALUES ($n, $p, $b)", name, Text(pars), Text(t.Skip(a + 1))))
            cmd.ExecuteNonQuery();
        Done(0xC6, 0, false);
    }

    SqliteCommand ProcCommand(string sql, string name, string parameters = null, string body = null)
    {
        var cmd = Cur.CreateCommand(); cmd.CommandText = sql;
        if (tx != null && txDb.Equals(Database, StringComparison.OrdinalIgnoreCase)) cmd.Transaction = tx;
        cmd.Parameters.AddWithValue("$n", name);
        if (parameters != null) { cmd.Parameters.AddWithValue("$p", parameters); cmd.Parameters.AddWithValue("$b", body); }
        return cmd;
    }

    (string parameters, string body)? ProcDefinition(string name)
    {
        using var cmd = ProcCommand("SELECT parameters, body FROM tsql_procedures WHERE name = $n", name);
        using var r = cmd.ExecuteReader();
        return r.Read() ? (r.GetString(0), r.GetString(1)) : null;
    }

    /// <summary>The procedure's parameters with the values of the call (by position or @name = value; DEFAULT or none takes the declared default).</summary>
    Dictionary<string, object> ProcArguments(string proc, string parameters, List<List<Tok>> args)
    {
        var defs = Sql.SplitCommas(Sql.Nest(Sql.Tokenize(parameters))).Where(p => p.Count > 0 && p[0].Kind == TK.Var).ToList();
        var given = new Dictionary<string, List<Tok>>(StringComparer.OrdinalIgnoreCase);
        for (int k = 0; k < args.Count; k++)
        {
            // OUTPUT and OUT are dropped from the arguments, and RunNested restores the caller's
            // variables afterwards. A variable passed as OUTPUT is therefore not updated when the
            // procedure ends, unlike SQL Server.
            var a = args[k].Where(x => !x.Is("OUTPUT") && !x.Is("OUT")).ToList();
            // An @name = value for a name the procedure does not declare is stored in given and
            // never read, so it is ignored. SQL Server rejects such a call.
            if (a.Count > 2 && a[0].Kind == TK.Var && a[1].IsOp("=")) given[a[0].Text] = a.Skip(2).ToList();
            else if (k < defs.Count) given[defs[k][0].Text] = a;
            else throw new SqlError(8144, "Procedure or function " + proc + " has too many arguments specified.");
        }
        var d = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        foreach (var p in defs)
        {
            int eq = p.FindIndex(x => x.IsOp("="));
            var type = p.Skip(1).Take((eq < 0 ? p.Count : eq) - 1).Where(x => !x.Is("AS") && !x.Is("OUTPUT") && !x.Is("OUT") && !x.Is("READONLY")).ToList();
            object v;
            if (given.TryGetValue(p[0].Text, out var a) && !(a.Count == 1 && a[0].Is("DEFAULT"))) v = Eval(Unnest(a));
            else if (eq > 0) v = Eval(Unnest(p.Skip(eq + 1).Where(x => !x.Is("OUTPUT") && !x.Is("OUT")).ToList()));
            else throw new SqlError(201, "Procedure or function '" + proc + "' expects parameter '" + p[0].Text + "', which was not supplied.");
            d[p[0].Text.ToLowerInvariant()] = Shape(type, v);
        }
        return d;
    }

    // ------------------------------------------------------------------ DML
    void Select(List<Tok> t)
    {
        // SELECT @a = expr, @b = expr FROM …
        int depth = 0; int into = -1; int fromIdx = -1;
        for (int k = 1; k < t.Count; k++)
        {
            if (t[k].IsOp("(")) depth++; else if (t[k].IsOp(")")) depth--;
            else if (depth == 0 && t[k].Is("INTO") && into < 0) into = k;
            else if (depth == 0 && t[k].Is("FROM") && fromIdx < 0) fromIdx = k;
        }
        int s = 1; while (s < t.Count && (t[s].Is("DISTINCT") || t[s].Is("TOP"))) s += t[s].Is("TOP") ? 2 : 1;
        if (s + 1 < t.Count && t[s].Kind == TK.Var && t[s + 1].IsOp("="))
        {
            var nested = Sql.Nest(t.Skip(1).Take((fromIdx < 0 ? t.Count : fromIdx) - 1).ToList());
            var assigns = Sql.SplitCommas(nested);
            var names = new List<string>(); var exprs = new List<Tok>();
            foreach (var a in assigns)
            {
                int v = a.FindIndex(x => x.Kind == TK.Var); names.Add(a[v].Text.ToLowerInvariant());
                if (exprs.Count > 0) exprs.Add(new Tok(TK.Op, ","));
                exprs.AddRange(Unnest(a.Skip(v + 2).ToList()));
            }
            var q = new List<Tok> { t[0] }; q.AddRange(t.Skip(1).Take(s - 1)); q.AddRange(exprs);
            if (fromIdx > 0) q.AddRange(t.Skip(fromIdx));
            using var cmd = Command(Translate(q), t);
            using var r = cmd.ExecuteReader();
            while (r.Read()) for (int c = 0; c < names.Count; c++) { vars[names[c]] = r.GetValue(c); if (Trace) Console.Error.WriteLine("[sql] " + names[c] + " = " + vars[names[c]] + " (" + vars[names[c]]?.GetType().Name + ")"); }
            return;
        }
        if (into > 0)
        {
            var name = t[into + 1]; bool temp = name.Text.StartsWith("#");
            var q = t.Take(into).Concat(t.Skip(into + 2)).ToList();
            NonQuery("CREATE " + (temp ? "TEMP " : "") + "TABLE " + Sql.Quote(name.Text) + " AS " + Translate(q), t, 0xC3, false);
            return;
        }
        Query(Translate(t), t, fmtonly);
    }

    void Insert(List<Tok> t)
    {
        if (t.Count > 1 && t[1].Is("BULK"))
        {
            var nested = Sql.Nest(t.Skip(2).ToList());
            int g = nested.FindIndex(x => x.Kind == TK.Group);
            var nameToks = g < 0 ? nested : nested.Take(g).ToList();
            bulkTable = nameToks.Where(x => x.IsName).Last().Text;
            bulkColumns = g < 0 ? null : Sql.SplitCommas(nested[g].Items).Where(c => c.Count > 0).Select(c => c[0].Text).ToList();
            Done(0xC3, 0, false);
            return;
        }
        var l = new List<Tok>(t);
        if (!l[1].Is("INTO")) l.Insert(1, new Tok(TK.Word, "INTO"));
        // naming the table's identity column needs SET IDENTITY_INSERT table ON, and a value other than NULL or DEFAULT
        var n = Sql.Nest(l.Skip(2).ToList()); int k = 0;
        while (k + 1 < n.Count && (n[k].IsOp(".") || n[k + 1].IsOp("."))) k++;
        if (k + 1 < n.Count && n[k + 1].Kind == TK.Group && IdentityColumn(n[k].Text) is string id
            && Sql.SplitCommas(n[k + 1].Items).FindIndex(x => x.Count == 1 && x[0].Text.Equals(id, StringComparison.OrdinalIgnoreCase)) is int c and >= 0)
        {
            if (n.SkipWhile(x => !x.Is("VALUES")).Where(x => x.Kind == TK.Group).Any(r => Sql.SplitCommas(r.Items).ElementAtOrDefault(c) is [var v] && (v.Is("NULL") || v.Is("DEFAULT"))))
                throw new SqlError(339, "DEFAULT or NULL are not allowed as explicit identity values.");
            if (!n[k].Text.Equals(identityInsert, StringComparison.OrdinalIgnoreCase))
                throw new SqlError(544, $"Cannot insert explicit value for identity column in table '{n[k].Text}' when IDENTITY_INSERT is set to OFF.");
        }
        // INSERT INTO t EXEC …: not supported
        NonQuery(Translate(l), t, 0xC3, false);
    }

    void Update(List<Tok> t)
    {
        var n = Sql.Nest(t.Skip(1).ToList());
        int from = n.FindIndex(x => x.Is("FROM"));
        int set = n.FindIndex(x => x.Is("SET"));
        if (from < 0 || set < 0) { NonQuery(Translate(StripSetQualifiers(t)), t, 0xC5, false); return; }
        string target = n.Take(set).Last(x => x.IsName).Text;
        int where = n.FindIndex(from, x => x.Is("WHERE"));
        var fromList = n.Skip(from + 1).Take((where < 0 ? n.Count : where) - from - 1).ToList();
        var whereList = where < 0 ? new List<Tok>() : n.Skip(where + 1).ToList();
        // find the target among the FROM sources
        string table = target, alias = null; var rest = new List<Tok>(); var onCond = new List<Tok>();
        var (tbl, al, consumed) = FirstSource(fromList);
        if (tbl != null && (tbl.Equals(target, StringComparison.OrdinalIgnoreCase) || (al ?? "").Equals(target, StringComparison.OrdinalIgnoreCase)))
        {
            table = tbl; alias = al;
            var after = fromList.Skip(consumed).ToList();
            // the first join's ON condition moves into WHERE
            int j = after.FindIndex(x => x.Is("JOIN"));
            if (j >= 0)
            {
                int on = after.FindIndex(j, x => x.Is("ON"));
                int nextJoin = after.FindIndex(on + 1, x => x.Is("JOIN") || x.Is("INNER") || x.Is("LEFT") || x.Is("CROSS"));
                rest.AddRange(after.Skip(j + 1).Take(on - j - 1));
                onCond.AddRange(after.Skip(on + 1).Take((nextJoin < 0 ? after.Count : nextJoin) - on - 1));
                if (nextJoin >= 0) rest.AddRange(after.Skip(nextJoin));
            }
            else rest.AddRange(after.SkipWhile(x => x.IsOp(",")));
        }
        else rest = fromList;
        var sql = new List<Tok> { new(TK.Word, "UPDATE"), new(table.StartsWith("#") ? TK.Word : TK.Quoted, table) };
        if (alias != null) { sql.Add(new Tok(TK.Word, "AS")); sql.Add(new Tok(TK.Quoted, alias)); }
        sql.AddRange(StripSetQualifiersNested(n.Skip(set).Take(from - set).ToList()));
        if (rest.Count > 0) { sql.Add(new Tok(TK.Word, "FROM")); sql.AddRange(rest); }
        var conds = new List<List<Tok>>(); if (onCond.Count > 0) conds.Add(onCond); if (whereList.Count > 0) conds.Add(whereList);
        if (conds.Count > 0)
        {
            sql.Add(new Tok(TK.Word, "WHERE"));
            for (int c = 0; c < conds.Count; c++) { if (c > 0) sql.Add(new Tok(TK.Word, "AND")); sql.Add(new Tok(TK.Group, "()") { Items = conds[c] }); }
        }
        NonQuery(Translate(Unnest(sql)), t, 0xC5, false);
    }

    static (string table, string alias, int consumed) FirstSource(List<Tok> l)
    {
        if (l.Count == 0 || !l[0].IsName) return (null, null, 0);
        int k = 0; string name = l[k].Text; k++;
        while (k + 1 < l.Count && l[k].IsOp(".") && l[k + 1].IsName) { name = l[k + 1].Text; k += 2; }
        if (k < l.Count && l[k].Is("AS")) k++;
        string alias = null;
        if (k < l.Count && l[k].IsName && !(l[k].Is("INNER") || l[k].Is("LEFT") || l[k].Is("JOIN") || l[k].Is("CROSS") || l[k].Is("RIGHT") || l[k].Is("WHERE"))) { alias = l[k].Text; k++; }
        return (name, alias, k);
    }

    static List<Tok> StripSetQualifiers(List<Tok> t) => Unnest(StripSetQualifiersNested(Sql.Nest(t)));
    // SET a.col = … → SET col = … (SQLite names the target column without a qualifier)
    static List<Tok> StripSetQualifiersNested(List<Tok> n)
    {
        var r = new List<Tok>(); bool inSet = false; bool lhs = false;
        for (int k = 0; k < n.Count; k++)
        {
            if (n[k].Is("SET")) { inSet = true; lhs = true; r.Add(n[k]); continue; }
            if (n[k].Is("FROM") || n[k].Is("WHERE")) inSet = false;
            if (inSet && n[k].IsOp(",")) lhs = true;
            if (inSet && n[k].IsOp("=")) lhs = false;
            if (inSet && lhs && n[k].IsName && k + 2 < n.Count && n[k + 1].IsOp(".") && n[k + 2].IsName) { k++; continue; }
            r.Add(n[k]);
        }
        return r;
    }

    void Delete(List<Tok> t)
    {
        var n = Sql.Nest(t.Skip(1).ToList());
        int from = n.FindIndex(x => x.Is("FROM"));
        if (from > 0 && n.Take(from).Any(x => x.IsName))
        {
            // DELETE alias FROM table alias JOIN … WHERE …
            string target = n.Take(from).Last(x => x.IsName).Text;
            var fromList = n.Skip(from + 1).ToList();
            string table = target;
            for (int k = 0; k < fromList.Count; k++)
            {
                if (!fromList[k].IsName) continue;
                int a = k + 1; if (a < fromList.Count && fromList[a].Is("AS")) a++;
                if (a < fromList.Count && fromList[a].IsName && fromList[a].Text.Equals(target, StringComparison.OrdinalIgnoreCase)) { table = fromList[k].Text; break; }
            }
            var q = new List<Tok> { new(TK.Word, "DELETE"), new(TK.Word, "FROM"), new(table.StartsWith("#") ? TK.Word : TK.Quoted, table), new(TK.Word, "WHERE"), new(TK.Word, "rowid"), new(TK.Word, "IN"),
                new(TK.Group, "()") { Items = new List<Tok> { new(TK.Word, "SELECT"), new(TK.Quoted, target), new(TK.Op, "."), new(TK.Word, "rowid"), new(TK.Word, "FROM") }.Concat(fromList).ToList() } };
            NonQuery(Translate(Unnest(q)), t, 0xC4, false);
            return;
        }
        var l = new List<Tok>(t);
        if (!l[1].Is("FROM")) l.Insert(1, new Tok(TK.Word, "FROM"));
        NonQuery(Translate(l), t, 0xC4, false);
    }

    // ------------------------------------------------------------------ DDL
    void Create(List<Tok> t)
    {
        var n = Sql.Nest(t.Skip(1).ToList());
        if (n[0].Is("TABLE"))
        {
            int g = n.FindIndex(x => x.Kind == TK.Group);
            string name = n.Take(g).Last(x => x.IsName).Text;
            var defs = ColumnDefs(n[g].Items, out _);
            NonQuery("CREATE " + (name.StartsWith("#") ? "TEMP " : "") + "TABLE " + Sql.Quote(name) + " (" + defs + ")", null, 0xC6, false, true);
            DateTriggers(name);
            return;
        }
        int idx = n.FindIndex(x => x.Is("INDEX"));
        if (idx >= 0)
        {
            bool unique = n.Take(idx).Any(x => x.Is("UNIQUE"));
            string iname = n[idx + 1].Text;
            int on = n.FindIndex(x => x.Is("ON"));
            string table = n.Skip(on + 1).TakeWhile(x => x.Kind != TK.Group).Last(x => x.IsName).Text;
            var cols = n.Skip(on + 1).First(x => x.Kind == TK.Group);
            // IF NOT EXISTS makes creating an index that already exists succeed silently; SQL
            // Server raises an error.
            NonQuery("CREATE " + (unique ? "UNIQUE " : "") + "INDEX IF NOT EXISTS " + Sql.Quote(table + "_" + iname) + " ON " + Sql.Quote(table) + " " + Sql.Render(new List<Tok> { cols }), null, 0xC6, false, true);
            return;
        }
        if (n[0].Is("VIEW") || (n[0].Is("OR") && n.Any(x => x.Is("VIEW"))))
        {
            int v = n.FindIndex(x => x.Is("VIEW")); int @as = n.FindIndex(x => x.Is("AS"));
            string name = n.Skip(v + 1).Take(@as - v - 1).Last(x => x.IsName).Text;
            NonQuery("CREATE VIEW " + Sql.Quote(name) + " AS " + Translate(Unnest(n.Skip(@as + 1).ToList())), null, 0xC6, false, true);
            return;
        }
        // CREATE FUNCTION, TRIGGER, SCHEMA and any other kind of object fail here with error
        // 50000.
        throw new SqlError(50000, "CREATE no soportado por el sustituto: " + Sql.Render(n.Take(3).ToList()));
    }

    /// <summary>Date columns keep one text form (yyyy-MM-dd HH:mm:ss.fff) whatever form a statement writes, so that they
    /// compare and sort as dates: triggers rewrite what an INSERT or UPDATE stored.</summary>
    void DateTriggers(string table)
    {
        bool temp = table.StartsWith("#");
        var cols = new List<string>();
        using (var cmd = Command("SELECT name FROM pragma_table_info(" + Sql.Lit(table) + ", " + Sql.Lit(temp ? "temp" : "main") + ") WHERE upper(type) LIKE '%DATE%' OR upper(type) = 'TIME'", null))
        using (var r = cmd.ExecuteReader()) while (r.Read()) cols.Add(r.GetString(0));
        if (cols.Count == 0) return;
        string q = (temp ? "temp." : "") + Sql.Quote(table), set = string.Join(", ", cols.Select(c => Sql.Quote(c) + " = tsql_normdate(" + Sql.Quote(c) + ")"));
        foreach (var ev in new[] { "INSERT", "UPDATE" })
        {
            string tg = (temp ? "temp." : "") + Sql.Quote("tg_" + table + "_date_" + ev.ToLowerInvariant());
            NonQuery("DROP TRIGGER IF EXISTS " + tg, null, 0xC6, true, true);
            NonQuery("CREATE " + (temp ? "TEMP " : "") + "TRIGGER " + Sql.Quote("tg_" + table + "_date_" + ev.ToLowerInvariant()) + " AFTER " + ev + " ON " + Sql.Quote(table) +
                " BEGIN UPDATE " + Sql.Quote(table) + " SET " + set + " WHERE rowid = new.rowid; END", null, 0xC6, true, true);
        }
    }

    static readonly HashSet<string> CharTypes = new(StringComparer.OrdinalIgnoreCase) { "VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "TEXT", "NTEXT", "SYSNAME", "XML", "UNIQUEIDENTIFIER" };

    /// <summary>Column definitions of CREATE TABLE / DECLARE TABLE in SQLite's form (IDENTITY → INTEGER PRIMARY KEY AUTOINCREMENT).</summary>
    string ColumnDefs(List<Tok> items, out string identity)
    {
        identity = null;
        var parts = Sql.SplitCommas(items).Where(p => p.Count > 0).ToList();
        foreach (var p in parts) if (p.Any(x => x.Is("IDENTITY"))) identity = p[0].Text;
        var outDefs = new List<string>();
        foreach (var raw in parts)
        {
            var p = CleanDdl(raw);
            if (p.Count == 0) continue;
            bool isConstraint = p[0].Is("CONSTRAINT") || p[0].Is("PRIMARY") || p[0].Is("UNIQUE") || p[0].Is("FOREIGN") || p[0].Is("CHECK") || p[0].Is("INDEX");
            if (isConstraint)
            {
                // An INDEX written inside CREATE TABLE is skipped, so no index is created for it.
                if (p[0].Is("INDEX") || (p.Count > 1 && p[0].Is("CONSTRAINT") && p.Count > 2 && p[2].Is("INDEX"))) continue;
                int pk = p.FindIndex(x => x.Is("PRIMARY"));
                if (pk >= 0 && identity != null)
                {
                    var cols = p.FirstOrDefault(x => x.Kind == TK.Group);
                    if (cols != null && cols.Items.Count(x => x.IsName) == 1 && cols.Items.First(x => x.IsName).Text.Equals(identity, StringComparison.OrdinalIgnoreCase)) continue;
                    // SQLite allows one primary key, which the identity column takes. Any other
                    // PRIMARY KEY becomes UNIQUE, which, unlike a SQL Server primary key, lets
                    // NULL values in.
                    p[pk] = new Tok(TK.Word, "UNIQUE"); p.RemoveAt(pk + 1);
                }
                outDefs.Add(Sql.Render(Sql.Transform(p, NewCtx()))); continue;
            }
            var name = p[0];
            // type: words up to a group or a constraint word
            int k = 1; var type = new List<Tok>();
            while (k < p.Count && (p[k].Kind == TK.Word || (k == 1 && p[k].Kind == TK.Quoted)) && !IsColumnWord(p[k])) { type.Add(new Tok(TK.Word, p[k].Text)); k++; }
            if (k < p.Count && p[k].Kind == TK.Group && type.Count > 0)
            {
                var g = p[k]; k++;
                if (!g.Items.Any(x => x.Is("MAX"))) type.Add(g);
            }
            var rest = p.Skip(k).ToList();
            string tname = type.Count > 0 ? Sql.Render(type) : "";
            if (name.Text.Equals(identity, StringComparison.OrdinalIgnoreCase))
            {
                var keep = new List<Tok>();
                for (int r = 0; r < rest.Count; r++)
                {
                    // The seed and increment of IDENTITY(seed, increment) are dropped. Values
                    // start at 1 and step by 1, whatever was declared.
                    if (rest[r].Is("IDENTITY")) { if (r + 1 < rest.Count && rest[r + 1].Kind == TK.Group) r++; continue; }
                    if (rest[r].Is("PRIMARY") || rest[r].Is("KEY") || rest[r].Is("NOT") || rest[r].Is("NULL")) continue;
                    keep.Add(rest[r]);
                }
                outDefs.Add(Sql.Quote(name.Text) + " INTEGER PRIMARY KEY AUTOINCREMENT " + Sql.Render(Sql.Transform(keep, NewCtx())));
                continue;
            }
            if (identity != null) for (int r = 0; r < rest.Count; r++) if (rest[r].Is("PRIMARY")) { rest[r] = new Tok(TK.Word, "UNIQUE"); rest.RemoveAt(r + 1); }
            bool isChar = type.Count > 0 && CharTypes.Contains(type[0].Text);
            // a text of n characters refuses a longer value; blanks at its end do not count (SQL Server cuts them without an error)
            var len = isChar && type.Count == 2 && type[1].Kind == TK.Group && int.TryParse(Sql.Render(type[1].Items), out var n) ? n : 0;
            outDefs.Add(Sql.Quote(name.Text) + " " + tname + " " + Sql.Render(WrapDefault(Sql.Transform(rest, NewCtx()))) + (isChar ? " COLLATE NOCASE" : "") +
                (len > 0 ? " CONSTRAINT " + Sql.Quote("truncated " + name.Text) + " CHECK (length(rtrim(" + Sql.Quote(name.Text) + ", ' ')) <= " + len + ")" : ""));
        }
        return string.Join(", ", outDefs);
    }

    static List<Tok> WrapDefault(List<Tok> l)
    {
        for (int k = 0; k + 1 < l.Count; k++)
            if (l[k].Is("DEFAULT") && l[k + 1].Kind == TK.Raw) l[k + 1] = Sql.Raw("(" + l[k + 1].Text + ")");
        return l;
    }

    static bool IsColumnWord(Tok t) => t.Is("NOT") || t.Is("NULL") || t.Is("PRIMARY") || t.Is("IDENTITY") || t.Is("DEFAULT") || t.Is("CONSTRAINT") || t.Is("UNIQUE") || t.Is("REFERENCES") || t.Is("CHECK") || t.Is("COLLATE") || t.Is("AS") || t.Is("ROWGUIDCOL") || t.Is("SPARSE") || t.Is("FOREIGN");

    static List<Tok> CleanDdl(List<Tok> p)
    {
        var r = new List<Tok>();
        for (int k = 0; k < p.Count; k++)
        {
            var x = p[k];
            if (x.Is("CLUSTERED") || x.Is("NONCLUSTERED") || x.Is("ROWGUIDCOL") || x.Is("SPARSE") || x.Is("FILESTREAM")) continue;
            if (x.Is("WITH") && k + 1 < p.Count && p[k + 1].Kind == TK.Group) { k++; continue; }
            if ((x.Is("ON") || x.Is("TEXTIMAGE_ON")) && k + 1 < p.Count && (p[k + 1].Is("PRIMARY") || p[k + 1].Kind == TK.Quoted)) { k++; continue; }
            // The COLLATE clause is removed. Character columns then get NOCASE below, so they
            // compare without case even when a case-sensitive collation was asked for.
            if (x.Is("COLLATE") && k + 1 < p.Count) { k++; continue; }
            if (x.Is("NOT") && k + 1 < p.Count && p[k + 1].Is("FOR")) { k += 2; continue; } // NOT FOR REPLICATION
            r.Add(x);
        }
        return r;
    }

    void Alter(List<Tok> t)
    {
        var n = Sql.Nest(t.Skip(1).ToList());
        if (!n[0].Is("TABLE")) { Done(0xC6, 0, false); return; } // ALTER of other objects changes nothing here
        int k = 1; string table = null;
        while (k < n.Count && (n[k].IsName || n[k].IsOp(".")) && !n[k].Is("ADD") && !n[k].Is("DROP") && !n[k].Is("ALTER") && !n[k].Is("WITH") && !n[k].Is("NOCHECK") && !n[k].Is("CHECK"))
        { if (n[k].IsName) table = n[k].Text; k++; }
        var action = k < n.Count ? n[k].U : "";
        var rest = n.Skip(k + 1).ToList();
        if (action == "ADD" && !(rest.Count > 0 && (rest[0].Is("CONSTRAINT") || rest[0].Is("PRIMARY") || rest[0].Is("FOREIGN") || rest[0].Is("UNIQUE") || rest[0].Is("CHECK") || rest[0].Is("DEFAULT"))))
        {
            foreach (var col in Sql.SplitCommas(rest).Where(c => c.Count > 0))
            {
                var def = ColumnDefs(col, out _);
                // SQLite adds only columns without non-constant defaults and with a default when NOT NULL
                def = def.Replace("PRIMARY KEY AUTOINCREMENT", "").Replace("UNIQUE", "");
                // A non-constant default, such as a date function, is removed from an added
                // column, so that column gets no default at all, unlike SQL Server.
                if (def.Contains("strftime") || def.Contains("tsql_")) def = System.Text.RegularExpressions.Regex.Replace(def, @"(CONSTRAINT\s+\S+\s+)?DEFAULT\s*\(.*\)", "");
                // Without a default, NOT NULL is dropped, and the added column accepts NULL in
                // later inserts.
                if (!def.Contains("DEFAULT", StringComparison.OrdinalIgnoreCase)) def = System.Text.RegularExpressions.Regex.Replace(def, @"NOT\s+NULL", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                NonQuery("ALTER TABLE " + Sql.Quote(table) + " ADD COLUMN " + def, null, 0xC6, true, true);
            }
            DateTriggers(table);
            Done(0xC6, 0, false);
            return;
        }
        if (action == "DROP" && rest.Count > 0 && rest[0].Is("COLUMN"))
        {
            foreach (var col in Sql.SplitCommas(rest.Skip(1).ToList()).Where(c => c.Count > 0))
                NonQuery("ALTER TABLE " + Sql.Quote(table) + " DROP COLUMN " + Sql.Quote(col.Last(x => x.IsName).Text), null, 0xC6, true, true);
            Done(0xC6, 0, false);
            return;
        }
        // ALTER COLUMN, constraints, CHECK/NOCHECK: types and constraints are not enforced by the stand-in
        Sql.Transform(new List<Tok>(), NewCtx());
        using (var c = Command("SELECT 1 FROM " + Sql.Quote(table) + " LIMIT 0", null)) c.ExecuteNonQuery();
        Done(0xC6, 0, false);
    }

    void Drop(List<Tok> t)
    {
        var n = Sql.Nest(t.Skip(1).ToList());
        string kind = n[0].U;
        int k = 1; bool ifExists = false;
        if (k + 1 < n.Count && n[k].Is("IF") && n[k + 1].Is("EXISTS")) { ifExists = true; k += 2; }
        var names = Sql.SplitCommas(n.Skip(k).ToList()).Where(x => x.Count > 0).ToList();
        foreach (var nm in names)
        {
            if (kind == "INDEX")
            {
                int on = nm.FindIndex(x => x.Is("ON"));
                string iname = on > 0 ? nm[0].Text : nm.Last(x => x.IsName).Text;
                string table = on > 0 ? nm.Last(x => x.IsName).Text : nm.First(x => x.IsName).Text;
                // DROP INDEX always runs with IF EXISTS, so dropping an index that does not exist
                // never fails here, unlike SQL Server.
                NonQuery("DROP INDEX IF EXISTS " + Sql.Quote(table + "_" + iname), null, 0xC6, true, true);
                continue;
            }
            string name = nm.Last(x => x.IsName).Text;
            string what = kind == "VIEW" ? "VIEW" : "TABLE";
            if (kind is "PROCEDURE" or "PROC")
            {
                using var del = ProcCommand("DELETE FROM tsql_procedures WHERE name = $n", name);
                if (del.ExecuteNonQuery() == 0 && !ifExists) throw new SqlError(3701, "Cannot drop the procedure '" + name + "', because it does not exist or you do not have permission.");
                continue;
            }
            // DROP FUNCTION and DROP TRIGGER do nothing and never fail, even without IF EXISTS.
            if (kind is "FUNCTION" or "TRIGGER") continue;
            NonQuery("DROP " + what + (ifExists ? " IF EXISTS " : " ") + (name.StartsWith("#") ? "temp." : "") + Sql.Quote(name), null, 0xC6, true, true);
        }
        Done(0xC6, 0, false);
    }

    // ------------------------------------------------------------------ execution and results
    void NonQuery(string sql, List<Tok> source, int curcmd, bool silent, bool ddl = false)
    {
        if (ddl) NewCtx();
        using var cmd = Command(sql, source);
        int n = cmd.ExecuteNonQuery();
        lastRowCount = Math.Max(0, n);
        if (!silent) Done(curcmd, ddl ? 0 : lastRowCount, !ddl);
    }

    void Done(int curcmd, long count, bool withCount)
    {
        FlushDone(true);
        pendingDone = ((withCount && !nocount) ? 0x10 : 0, curcmd, count);
    }

    void FlushDone(bool more)
    {
        if (pendingDone == null) return;
        var (st, cmd, count) = pendingDone.Value;
        w.Done(doneToken, st | (more ? 1 : 0), count, cmd);
        pendingDone = null;
    }

    void Query(string sql, List<Tok> source, bool metadataOnly)
    {
        using var cmd = Command(sql, source);
        using var r = cmd.ExecuteReader();
        var rows = new List<object[]>();
        int fc = r.FieldCount;
        if (!metadataOnly) while (r.Read()) { var v = new object[fc]; r.GetValues(v); rows.Add(v); }
        var names = new string[fc]; var decl = new string[fc];
        for (int c = 0; c < fc; c++)
        {
            names[c] = r.GetName(c);
            try { decl[c] = r.GetDataTypeName(c); } catch { decl[c] = ""; }
        }
        var cols = Columns(names, decl, rows, metadataOnly);
        for (int c = 0; c < fc; c++) if (cols[c].Type == 0x6A && DeclaredScale(r, c) is int sc) cols[c].Scale = (byte)sc;
        // The identity flag in result metadata is set only for a plain SELECT * FROM one table
        // under FMTONLY. No other query marks its identity column.
        if (metadataOnly) MarkIdentity(cols, sql);
        FlushDone(true);
        w.ColMetadata(cols);
        foreach (var row in rows)
        {
            w.B(0xD1);
            for (int c = 0; c < fc; c++) w.Value(cols[c], ToColumn(cols[c], row[c]));
        }
        lastRowCount = rows.Count;
        pendingDone = (nocount ? 0 : 0x10, 0xC1, rows.Count);
    }

    /// <summary>The scale a DECIMAL(p,s) column was declared with, from the table the result column comes from.</summary>
    int? DeclaredScale(SqliteDataReader r, int c)
    {
        try
        {
            var schema = r.GetSchemaTable();
            var row = schema.Rows[c];
            var table = row["BaseTableName"] as string; var column = row["BaseColumnName"] as string;
            if (string.IsNullOrEmpty(table) || string.IsNullOrEmpty(column)) return null;
            using var cmd = Cur.CreateCommand();
            cmd.CommandText = "SELECT type FROM pragma_table_info($t) WHERE name = $c COLLATE NOCASE";
            cmd.Parameters.AddWithValue("$t", table); cmd.Parameters.AddWithValue("$c", column);
            if (tx != null) cmd.Transaction = tx;
            var type = cmd.ExecuteScalar() as string ?? "";
            var m = System.Text.RegularExpressions.Regex.Match(type, @",\s*(\d+)\s*\)");
            return m.Success ? int.Parse(m.Groups[1].Value) : type.Contains('(') ? 0 : null;
        }
        catch { return null; }
    }

    void MarkIdentity(TdsColumn[] cols, string sql)
    {
        var m = System.Text.RegularExpressions.Regex.Match(sql, @"^\s*SELECT\s+\*\s+FROM\s+""?([^""\s]+)""?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
        if (!m.Success) return;
        var id = IdentityColumn(m.Groups[1].Value);
        foreach (var c in cols) if (id != null && c.Name.Equals(id, StringComparison.OrdinalIgnoreCase)) { c.Identity = true; c.Nullable = false; }
    }

    /// <summary>The IDENTITY column of a table of the current database (INTEGER PRIMARY KEY AUTOINCREMENT here), or null.</summary>
    string IdentityColumn(string table)
    {
        using var cmd = Cur.CreateCommand();
        cmd.CommandText = "SELECT p.name FROM sqlite_master o JOIN pragma_table_info(o.name) p WHERE o.name = $n COLLATE NOCASE AND p.pk = 1 AND lower(p.type) = 'integer' AND o.sql LIKE '%AUTOINCREMENT%'";
        cmd.Parameters.AddWithValue("$n", table);
        if (tx != null && txDb.Equals(Database, StringComparison.OrdinalIgnoreCase)) cmd.Transaction = tx;
        return cmd.ExecuteScalar() as string;
    }

    static TdsColumn[] Columns(string[] names, string[] decl, List<object[]> rows, bool metadataOnly)
    {
        var cols = new TdsColumn[names.Length];
        for (int c = 0; c < names.Length; c++)
        {
            var col = new TdsColumn { Name = names[c] };
            var d = (decl[c] ?? "").ToUpperInvariant();
            var vals = rows.Select(r => r[c]).Where(v => v != null && !(v is DBNull)).ToList();
            bool Fits(Func<object, bool> ok) => vals.All(ok);
            // The type is taken from the declared type name or, for an expression, from the values
            // returned. An expression's column type can therefore change with the rows a query
            // returns, unlike SQL Server, where it follows the query's types.
            if (d is "BIGINT") Set(col, 0x26, 8);
            else if (d is "INT" or "INTEGER" or "SMALLINT" or "TINYINT") Set(col, 0x26, d == "SMALLINT" ? 2 : d == "TINYINT" ? 1 : 4);
            else if (d is "BIT") Set(col, 0x68, 1);
            else if (d is "DECIMAL" or "NUMERIC" or "MONEY" or "SMALLMONEY") Set(col, 0x6A, 17);
            else if (d is "FLOAT" or "DOUBLE" or "REAL") Set(col, 0x6D, d == "REAL" ? 4 : 8);
            else if (d.Contains("DATE") || d == "SMALLDATETIME" || d == "TIME") Set(col, 0x6F, 8);
            else if (d is "UNIQUEIDENTIFIER") Set(col, 0x24, 16);
            else if (d.Contains("BINARY") || d is "IMAGE" or "TIMESTAMP" or "ROWVERSION") Set(col, 0xA5, 0xFFFF);
            else if (d.Contains("CHAR") || d.Contains("TEXT") || d is "XML" or "SYSNAME") Set(col, 0xE7, 0xFFFF);
            else
            {
                // an expression: typed from its values
                if (vals.Count > 0 && vals.All(v => v is long)) Set(col, 0x26, vals.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue) ? 4 : 8);
                else if (vals.Count > 0 && vals.All(v => v is long || v is double)) Set(col, 0x6D, 8);
                else if (vals.Count > 0 && vals.All(v => v is byte[])) Set(col, 0xA5, 0xFFFF);
                else if (vals.Count == 0 && !metadataOnly) Set(col, 0x26, 4);
                else Set(col, 0xE7, 0xFFFF);
            }
            // values that do not fit the declared type: send text
            bool ok = col.Type switch
            {
                0x26 => Fits(v => v is long || (v is double dd && dd == Math.Floor(dd)) || (v is string s && long.TryParse(s, out _))),
                0x68 => Fits(v => v is long || (v is string s && (s == "0" || s == "1" || bool.TryParse(s, out _)))),
                0x6A or 0x6D => Fits(v => v is long || v is double || (v is string s && double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out _))),
                0x6F => Fits(v => Functions.TryDate(v, out _)),
                0x24 => Fits(v => v is string s && Guid.TryParse(s, out _)),
                0xA5 => Fits(v => v is byte[] || v is string),
                _ => true
            };
            // A column whose values don't fit its declared type is sent as text instead of failing
            // the query.
            if (!ok) Set(col, 0xE7, 0xFFFF);
            if (col.Type == 0x26 && col.Length == 4 && !Fits(v => { var l = System.Convert.ToInt64(v is string s ? long.Parse(s) : v is double dd ? (long)dd : v); return l >= int.MinValue && l <= int.MaxValue; })) col.Length = 8;
            if (col.Type == 0x6A)
            {
                int scale = 0;
                foreach (var v in vals)
                {
                    var dv = System.Convert.ToDecimal(v is string s ? double.Parse(s, CultureInfo.InvariantCulture) : v, CultureInfo.InvariantCulture);
                    var str = dv.ToString(CultureInfo.InvariantCulture); int p = str.IndexOf('.');
                    if (p >= 0) scale = Math.Max(scale, Math.Min(10, str.Length - p - 1));
                }
                // Every DECIMAL, NUMERIC, MONEY or SMALLMONEY column is sent with precision 38.
                // Its scale is the largest found in the values, at least 2, or 4 for money, and at
                // most 10, unless DeclaredScale finds the column's declared scale.
                col.Precision = 38; col.Scale = (byte)Math.Max(scale, d.Contains("MONEY") ? 4 : 2);
            }
            if (col.Type == 0xE7 && vals.Count > 0 && !metadataOnly && vals.All(v => v is not byte[] && Str(v).Length <= 4000)) col.Length = 8000;
            cols[c] = col;
        }
        return cols;
    }
    static void Set(TdsColumn c, byte type, int len) { c.Type = type; c.Length = len; }
    static string Str(object v) => v is double d ? d.ToString("R", CultureInfo.InvariantCulture) : System.Convert.ToString(v, CultureInfo.InvariantCulture);

    static object ToColumn(TdsColumn c, object v)
    {
        if (v == null || v is DBNull) return null;
        switch (c.Type)
        {
            case 0x26: return v is string s ? long.Parse(s) : v is double d ? (long)d : v;
            case 0x68: return v is string b ? (b == "1" || b.Equals("true", StringComparison.OrdinalIgnoreCase) ? 1L : 0L) : v;
            case 0x6A: return System.Convert.ToDecimal(v is string s2 ? double.Parse(s2, CultureInfo.InvariantCulture) : v, CultureInfo.InvariantCulture);
            case 0x6D: return v is string s3 ? double.Parse(s3, CultureInfo.InvariantCulture) : System.Convert.ToDouble(v);
            case 0x6F: Functions.TryDate(v, out var dt); return dt;
            case 0x24: return Guid.Parse((string)v);
            case 0xA5: return v is string s4 ? System.Text.Encoding.UTF8.GetBytes(s4) : v;
            default: return Str(v);
        }
    }

    // ------------------------------------------------------------------ bulk load (SqlBulkCopy)
    public void BulkLoad(TdsReader r, TdsWriter writer)
    {
        w = writer; doneToken = 0xFD; pendingDone = null; vars = new(StringComparer.OrdinalIgnoreCase);
        if (bulkTable == null) throw new SqlError(4022, "Bulk load data was expected but not sent.");
        var types = new List<TdsReader.TypeInfo>(); var names = new List<string>();
        long count = 0; SqliteCommand ins = null; bool ownTx = false; SqliteTransaction local = null;
        try
        {
            while (!r.Eof)
            {
                byte tok = r.B();
                if (tok == 0x81)
                {
                    int n = r.U16(); if (n == 0xFFFF) n = 0;
                    for (int k = 0; k < n; k++)
                    {
                        r.I32(); r.U16(); var ti = r.ReadTypeInfo();
                        if (ti.Type is 0x23 or 0x63 or 0x22) { int parts = r.B(); for (int p = 0; p < parts; p++) r.UsVarChar(); }
                        types.Add(ti); names.Add(r.BVarChar());
                    }
                    string table = bulkTable;
                    if (tx == null) { local = Cur.BeginTransaction(); ownTx = true; }
                    ins = Cur.CreateCommand(); ins.Transaction = tx ?? local;
                    ins.CommandText = "INSERT INTO " + (table.StartsWith("#") ? "temp." : "") + Sql.Quote(table) + " (" + string.Join(",", names.Select(Sql.Quote)) + ") VALUES (" + string.Join(",", names.Select((_, k) => "$p" + k)) + ")";
                    for (int k = 0; k < names.Count; k++) ins.Parameters.Add(new SqliteParameter("$p" + k, DBNull.Value));
                }
                else if (tok == 0xD1)
                {
                    for (int k = 0; k < types.Count; k++) ins.Parameters[k].Value = ToSqlite(r.ReadValue(types[k], true)) ?? DBNull.Value;
                    ins.ExecuteNonQuery(); count++;
                }
                else if (tok == 0xFD) { r.Pos += 12; }
                else break;
            }
            if (ownTx) local.Commit();
        }
        catch (Exception e)
        {
            if (ownTx) local?.Rollback();
            if (MapError(e).Item1 == 8152)
                throw new SqlError(4815, "Received an invalid column length from the bcp client for colid " + (names.FindIndex(x => e.Message.Contains("truncated " + x + "'", StringComparison.OrdinalIgnoreCase)) + 1) + ".");
            throw;
        }
        finally { ins?.Dispose(); local?.Dispose(); bulkTable = null; }
        w.Done(0xFD, 0x10, count, 0xC3);
    }
}
