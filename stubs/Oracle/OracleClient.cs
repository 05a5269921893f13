// Stand-in for Oracle.ManagedDataAccess.Client (OracleConnection, OracleCommand, OracleDataAdapter).
// No Oracle server can be had here. The stand-in data source is the SQL Server stand-in on this machine: an Oracle
// connect descriptor "Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL=..)(HOST=h)(PORT=p))(CONNECT_DATA=(SERVICE_NAME=s)));
// User Id=u;Password=w" is opened as the SQL Server connection "Data Source=h,p;Initial Catalog=s;User ID=u;Password=w"
// (so the view settings point HOST/PORT at the stand-in, e.g. 127.0.0.1 / 1433, and SERVICE_NAME names the database
// that holds the views' rows). Oracle's TO_DATE('text', 'format') in a command is sent as the ISO date text.
//
// Setting up option IMPORTTH (xGDC410010) on the stand-in:
//  1. CONFIGIMPORTTH writes THImportFromViewConfig.xml in the program's working folder: HOST 127.0.0.1, PORT the SQL
//     Server stand-in's port, SERVICE_NAME a database of your own (e.g. THVistas; the stand-in creates it on first
//     connection), any user/password; the views: e.g. Recibidos = VW_TH_RECIBIDOS.
//  2. In that database, create a table with the view's name and the columns CLS_ImportTHFromView_DAL.GetEntityObject
//     reads, and put your rows in it, e.g. through the stand-in (sqlcmd or any SqlClient):
//       CREATE TABLE VW_TH_RECIBIDOS (Num_Doc int, VERSION nvarchar(10), TIPO_COMPROBANTE nvarchar(5), FACTURA nvarchar(40),
//         SERIE nvarchar(25), UUID nvarchar(40), ORIGEN nvarchar(20), FECHA_TIMBRADO datetime, NOMBRE_EMISOR nvarchar(200),
//         NOMBRE_RECEPTOR nvarchar(200), RFC_EMISOR nvarchar(13), RFC_RECEPTOR nvarchar(13), FECHA_FACTURACION datetime,
//         FORMA_PAGO nvarchar(10), METODO_PAGO nvarchar(10), MONEDA nvarchar(5), TIPO_CAMBIO decimal(18,6),
//         SUBTOTAL decimal(18,2), IVA decimal(18,2), TOTAL decimal(18,2), CANCELADO nvarchar(2), CLAVE_NOMINA nvarchar(20),
//         TIPO_NOMINA nvarchar(5), PERIODICIDAD_PAGO nvarchar(5), PERIODICIDAD_NOMINA nvarchar(5), USO_CFDI nvarchar(5),
//         XML_CADENA nvarchar(max), XML_VALUE nvarchar(max), APLICADO nvarchar(2));
//     A row is read when ORIGEN is 'Proveedor' and RFC_RECEPTOR is the company's RFC (or 'Cliente' and RFC_EMISOR) and
//     its FECHA_TIMBRADO / FECHA_FACTURACION (per the general configuration) lies in the dates chosen on the screen.
//  3. The company (GAC) must be configured; IMPORTTH then imports each row into gMaestra / gComprobante.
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
