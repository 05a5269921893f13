// Stand-in for Oracle.ManagedDataAccess.Client (OracleConnection, OracleCommand, OracleDataAdapter).
// No Oracle server can be had here. The stand-in data source is the SQL Server stand-in on this machine: an Oracle
// connect descriptor "Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL=..)(HOST=h)(PORT=p))(CONNECT_DATA=(SERVICE_NAME=s)));
// User Id=u;Password=w" is opened as the SQL Server connection "Data Source=h,p;Initial Catalog=s;User ID=u;Password=w"
// (so the view settings point HOST/PORT at the stand-in, e.g. 127.0.0.1 / 1433, and SERVICE_NAME names the database
// that holds the views' rows). Oracle's TO_DATE('text', 'format') in a command is sent as the ISO date text.
using System;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Globalization;
using System.Text.RegularExpressions;

namespace Oracle.ManagedDataAccess.Client
{
    public sealed class OracleConnection : DbConnection
    {
        readonly SqlConnection inner = new SqlConnection();
        string connectionString = "";

        public OracleConnection() { }
        public OracleConnection(string connectionString) { ConnectionString = connectionString; }

        internal SqlConnection Inner => inner;

        public override string ConnectionString
        {
            get => connectionString;
            set { connectionString = value ?? ""; inner.ConnectionString = ToSqlServer(connectionString); }
        }

        internal static string ToSqlServer(string cs)
        {
            if (string.IsNullOrWhiteSpace(cs)) return "";
            string Part(string pattern)
            {
                var m = Regex.Match(cs, pattern, RegexOptions.IgnoreCase);
                return m.Success ? m.Groups[1].Value.Trim() : null;
            }
            var b = new SqlConnectionStringBuilder();
            var host = Part(@"\(HOST\s*=\s*([^)]*)\)");
            var port = Part(@"\(PORT\s*=\s*([^)]*)\)");
            var service = Part(@"\((?:SERVICE_NAME|SID)\s*=\s*([^)]*)\)");
            b.DataSource = port != null ? host + "," + port : host;
            if (service != null) b.InitialCatalog = service;
            var user = Part(@"User\s*Id\s*=\s*([^;]*)");
            var pass = Part(@"Password\s*=\s*([^;]*)");
            if (user != null) b.UserID = user;
            if (pass != null) b.Password = pass;
            var timeout = Part(@"Connection\s*Timeout\s*=\s*(\d+)");
            if (timeout != null) b.ConnectTimeout = int.Parse(timeout, CultureInfo.InvariantCulture);
            return b.ConnectionString;
        }

        public override string Database => inner.Database;
        public override string DataSource => inner.DataSource;
        public override string ServerVersion => inner.ServerVersion;
        public override ConnectionState State => inner.State;
        public override void ChangeDatabase(string databaseName) => inner.ChangeDatabase(databaseName);
        public override void Close() => inner.Close();
        public override void Open() => inner.Open();
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => inner.BeginTransaction(isolationLevel);
        protected override DbCommand CreateDbCommand() => new OracleCommand { Connection = this };
        protected override void Dispose(bool disposing) { if (disposing) inner.Dispose(); base.Dispose(disposing); }
    }

    public sealed class OracleCommand : DbCommand
    {
        internal readonly SqlCommand Inner = new SqlCommand();
        OracleConnection connection;

        public OracleCommand() { }
        public OracleCommand(string commandText) { CommandText = commandText; }
        public OracleCommand(string commandText, OracleConnection connection) : this(commandText) { Connection = connection; }

        public override string CommandText { get; set; }
        public override int CommandTimeout { get => Inner.CommandTimeout; set => Inner.CommandTimeout = value; }
        public override CommandType CommandType { get => Inner.CommandType; set => Inner.CommandType = value; }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get => Inner.UpdatedRowSource; set => Inner.UpdatedRowSource = value; }
        public new OracleConnection Connection { get => connection; set { connection = value; Inner.Connection = value?.Inner; } }
        protected override DbConnection DbConnection { get => connection; set => Connection = (OracleConnection)value; }
        protected override DbParameterCollection DbParameterCollection => Inner.Parameters;
        protected override DbTransaction DbTransaction { get => Inner.Transaction; set => Inner.Transaction = (SqlTransaction)value; }

        /// <summary>The command text as sent: Oracle's TO_DATE('text', 'format') becomes the ISO date text.</summary>
        internal void Prepare4Send()
        {
            var text = CommandText ?? "";
            text = Regex.Replace(text, @"TO_DATE\s*\(\s*'([^']*)'\s*,\s*'([^']*)'\s*\)", m =>
            {
                var fmt = m.Groups[2].Value.Replace("mm", "MM").Replace("MI", "mm").Replace("mi", "mm").Replace("hh24", "HH").Replace("HH24", "HH").Replace("DD", "dd").Replace("YYYY", "yyyy");
                var d = DateTime.ParseExact(m.Groups[1].Value, fmt, CultureInfo.InvariantCulture);
                return "'" + d.ToString(d.TimeOfDay == TimeSpan.Zero ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + "'";
            }, RegexOptions.IgnoreCase);
            Inner.CommandText = text;
        }

        public override void Cancel() => Inner.Cancel();
        public override int ExecuteNonQuery() { Prepare4Send(); return Inner.ExecuteNonQuery(); }
        public override object ExecuteScalar() { Prepare4Send(); return Inner.ExecuteScalar(); }
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { Prepare4Send(); return Inner.ExecuteReader(behavior); }
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() => Inner.CreateParameter();
    }

    public sealed class OracleDataAdapter : DbDataAdapter
    {
        public OracleDataAdapter(OracleCommand selectCommand) { SelectCommand = selectCommand; }
        public new OracleCommand SelectCommand { get => (OracleCommand)base.SelectCommand; set => base.SelectCommand = value; }
    }
}
