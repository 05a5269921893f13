/*
 * Each file passes through Load, which parses it, checks that it is a stamped CFDI whose UUID is
 * new, and dispatches on its Version to a loader that writes gMaestra first and then the header,
 * detail, tax, complement, payroll and book rows that point back at it. Later steps find the
 * voucher's row as Rows[number - 1], which holds because NewRow numbers every row Count+1 and rows
 * are only appended or trimmed from the end. Before each file Load snapshots every table's row
 * count in rowsAtStart, and RemoveRowTablesBulk trims back to it if the file fails. The outcome of
 * every file goes to gBitacora and ResumeImport; failures other than duplicates also go to
 * FailImportXml. UUIDs from the database are read only by InitConfig, so SetLoaderQuery must come
 * before an InitConfig call to have any effect.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml;
using ImportCore.Import;
using Cfd33 = CFDlibSerializer.Entities.Cfd33;
using Cfd40 = CFDlibSerializer.Entities.Cfd40;
using CFDlibSerializer.Entities;

namespace ImportCore.Loader
{
    /// <summary>
    /// Loads CFDI 3.3 and 4.0 files into the tables of the LoaderDataSet schema (gMaestra, gComprobanteENC/DET,
    /// taxes, complements, gBitacora, FailImportXml, ResumeImport) for the bulk copy of the caller. Every table numbers
    /// its rows Count+1 in NUM_DOC, and child rows point at the gMaestra number of their voucher; the caller shifts
    /// these batch numbers to the database's folios. A file that can't be read is logged as an error, not loaded.
    /// </summary>
    public partial class LoaderDataSet
    {
        /// <summary>
        /// The batch's tables. InitConfig replaces the whole set; Load adds to it and returns it,
        /// so rows accumulate across Load calls until the next InitConfig.
        /// </summary>
        DataSet data;
        /// <summary>
        /// The additional books. It stays null until Book first runs and is not cleared by
        /// InitConfig.
        /// </summary>
        DataSet dsAditionals;
        /// <summary>
        /// Replaced by SetConfigImport. Until then all flags are false and User is null.
        /// </summary>
        LoaderSettingsDto LoaderSettings = new LoaderSettingsDto();
        readonly string connectionString;
        /// <summary>
        /// These stay null until SetLoaderQuery. While uuidTable is blank, InitConfig reads nothing
        /// from the database.
        /// </summary>
        string uuidConnectionString, uuidTable, uuidField;
        /// <summary>
        /// Case-insensitive, so a UUID stored in lowercase still matches an uppercase one in a
        /// file.
        /// </summary>
        HashSet<string> existingUUIDs = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        /// <summary>
        /// Set by Load before each file. AddBitacora, AddResume and Load_gMaestra read it for their
        /// FileName and FullFileName columns.
        /// </summary>
        string currentFile;
        /// <summary>
        /// Row count of every table when the current file started. RemoveRowTablesBulk trims each
        /// table back to these counts.
        /// </summary>
        Dictionary<string, int> rowsAtStart = new Dictionary<string, int>();

        /// <summary>
        /// Progress shown while loading: Total, Counter, Title and the name of the current file.
        /// </summary>
        public ImportMessagesDto ImportMessage { get; set; } = new ImportMessagesDto();
        /// <summary>
        /// Never reset here, so it keeps counting across Load calls on the same instance.
        /// </summary>
        public int Counter { get; set; }
        /// <summary>
        /// UUIDs that were already in the database but are loaded again because Overwrite is on.
        /// </summary>
        public DataTable dtUUIDsExistentes { get; private set; }

        /// <summary>
        /// The InitConfig call here runs before any SetLoaderQuery, so it only builds empty tables
        /// and reads no UUIDs.
        /// </summary>
        public LoaderDataSet(string connectionString)
        {
            this.connectionString = connectionString;
            InitConfig();
        }

        /// <summary>A new empty data set with the loader's tables, read from the schema that ships with it.</summary>
        public static DataSet CreateSchema()
        {
            // Every call builds a fresh, empty data set. TablesSchemas calls this once per
            // property access.
            var ds = new DataSet("LoaderDataSet");
            // The schema is read from the resource embedded in this assembly, not from disk.
            using (var s = typeof(LoaderDataSet).Assembly.GetManifestResourceStream("ImportCore.Loader.LoaderDataSet.xsd"))
                ds.ReadXmlSchema(s);
            return ds;
        }

        /// <summary>
        /// A null settings object falls back to the defaults: no overwrite, no books and no user.
        /// </summary>
        public void SetConfigImport(LoaderSettingsDto settings) => LoaderSettings = settings ?? new LoaderSettingsDto();

        /// <summary>Where the UUIDs already imported are read: field of table through that connection.</summary>
        public void SetLoaderQuery(string connectionString, string tableName, string field)
        {
            // These values are only stored here. The query runs on the next InitConfig.
            uuidConnectionString = connectionString;
            uuidTable = tableName;
            uuidField = field;
        }

        /// <summary>Starts a batch: empty tables, and the UUIDs already in the database read again.</summary>
        public void InitConfig()
        {
            // The old data set is dropped. Anything not yet copied out by the caller is lost.
            data = CreateSchema();
            dtUUIDsExistentes = new DataTable("UUIDExistentes");
            dtUUIDsExistentes.Columns.Add("UUID", typeof(string));
            existingUUIDs = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            // With no table configured the known set stays empty, so no UUID is treated as already
            // existing.
            if (string.IsNullOrWhiteSpace(uuidTable)) return;
            // When SetLoaderQuery gave no connection string of its own, the constructor's string
            // is used.
            using (var cn = new SqlConnection(uuidConnectionString ?? connectionString))
            using (var cmd = new SqlCommand($"SELECT {uuidField} FROM {uuidTable}", cn))
            {
                // The query is built from uuidField and uuidTable exactly as SetLoaderQuery stored
                // them.
                cn.Open();
                // Null values are skipped and the others are trimmed before they are added, so
                // stray padding in a stored UUID does not defeat the match.
                using (var r = cmd.ExecuteReader())
                    while (r.Read())
                        if (!r.IsDBNull(0)) existingUUIDs.Add(r.GetValue(0).ToString().Trim());
            }
        }

        /// <summary>
        /// Null when no book step has run since this instance was built.
        /// </summary>
        public DataSet GetDsAditionals() => dsAditionals;

        /// <summary>Loads each file; returns the batch's tables.</summary>
        public DataSet Load(List<string> files)
        {
            // Tracks UUIDs seen in this call only. A repeat in a later call is caught only through
            // existingUUIDs, which Load itself never updates.
            var seen = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            // Set only while Total is still 0. For example, a first call with 10 files sets it to
            // 10, and a second call keeps 10.
            if (ImportMessage.Total == 0) ImportMessage.Total = files.Count;
            foreach (var file in files)
            {
                currentFile = file;
                Counter++;
                ImportMessage.Counter = Counter;
                ImportMessage.Title = "Cargando Xmls...";
                ImportMessage.Content = Path.GetFileName(file);
                // Declared outside the try so the catch can log whatever was learnt before the
                // failure; values not reached stay null.
                string uuid = null, origen = null, tipo = null;
                try
                {
                    // The text is parsed twice: here as an XmlDocument for the checks, and again
                    // by ComprobanteBase.Parse into typed objects.
                    var xml = File.ReadAllText(file);
                    var doc = new XmlDocument();
                    doc.LoadXml(xml);
                    var root = doc.DocumentElement;
                    // LocalName ignores the prefix, so a prefixed Comprobante root passes as well.
                    if (root.LocalName != "Comprobante") throw new Exception("El archivo no es un CFDI.");
                    // Takes the first TimbreFiscalDigital anywhere under the root. A file without
                    // one fails on the next line.
                    uuid = Timbre(root)?.GetAttribute("UUID");
                    if (string.IsNullOrEmpty(uuid)) throw new Exception("El CFDI no está timbrado (no tiene UUID).");
                    // Checked before the database set, so a repeat inside the batch is reported as
                    // such even when the UUID also exists in the database.
                    if (!seen.Add(uuid)) throw new DuplicateException("El UUID está repetido en esta importación.");
                    // An existing UUID is loaded again only when Overwrite is on. It is then
                    // listed in dtUUIDsExistentes so the caller can handle the existing copy.
                    if (existingUUIDs.Contains(uuid))
                    {
                        if (!LoaderSettings.Overwrite) throw new DuplicateException("El UUID ya existe.");
                        dtUUIDsExistentes.Rows.Add(uuid);
                    }
                    // An empty set that is handed down to the version loaders.
                    var dataSetXml = new DataSet();
                    var version = root.GetAttribute("Version");
                    // The gMaestra row this file creates first will sit at this index.
                    int before = data.Tables["gMaestra"].Rows.Count;
                    // This snapshot must be taken before any row is added, because rollback trims
                    // back to these counts.
                    rowsAtStart = data.Tables.Cast<DataTable>().ToDictionary(t => t.TableName, t => t.Rows.Count);
                    // Any other Version fails the file. When Version is empty, the message reports
                    // the lowercase "version" attribute instead.
                    if (version == "4.0") Load_gMaestra_40All(dataSetXml, ComprobanteBase.Parse<Cfd40.Comprobante>(xml), xml, file);
                    else if (version == "3.3") Load_gMaestra_33All(dataSetXml, ComprobanteBase.Parse<Cfd33.Comprobante>(xml), xml, file);
                    else throw new Exception($"Versión de CFDI no soportada: {(version == "" ? root.GetAttribute("version") : version)}.");

                    // Rows[before] is the voucher's own row. Extra payroll vouchers made from the
                    // same file come after it.
                    var maestra = data.Tables["gMaestra"].Rows[before];
                    origen = maestra["Origen"].ToString();
                    tipo = maestra["TipoComprobante"].ToString();
                    // The log row carries the batch number (NUM_DOC) that the caller later shifts
                    // to the database's folio.
                    AddBitacora(maestra["NUM_DOC"].ToString(), uuid, "Informacion", "Importado", origen, tipo);
                    AddResume(uuid, origen, tipo, "OK");
                }
                catch (Exception ex)
                {
                    // Duplicates are logged with their plain message; every other failure gets an
                    // "Error: " prefix.
                    var message = ex is DuplicateException ? ex.Message : "Error: " + ex.Message;
                    // An error row has no gMaestra number. Origin and type are filled only when
                    // the failure came after they were read.
                    AddBitacora("", uuid ?? "", "Error", message, origen, tipo);
                    AddResume(uuid ?? "", origen, tipo, message);
                    // Duplicates are skipped quietly: they get no FailImportXml row and are not
                    // moved to the error folder.
                    if (!(ex is DuplicateException)) AddFail(file, message);
                }
            }
            // The same data set object on every call; rows from earlier calls are still in it.
            return data;
        }

        /// <summary>
        /// Marks a file that is skipped as a repeat rather than failed.
        /// </summary>
        class DuplicateException : Exception { public DuplicateException(string m) : base(m) { } }

        /// <summary>
        /// Searches every descendant by local name, whatever its namespace prefix.
        /// </summary>
        static XmlElement Timbre(XmlElement root) =>
            root.GetElementsByTagName("*").Cast<XmlElement>().FirstOrDefault(e => e.LocalName == "TimbreFiscalDigital");

        /// <summary>
        /// Log rows are numbered by NewRow like any other table, so a log row's NUM_DOC is its own
        /// position, not the voucher's.
        /// </summary>
        void AddBitacora(string idgMaestra, string uuid, string tipo, string message, string origen, string tipoComprobante)
        {
            var row = NewRow("gBitacora");
            row["IdgMaestra"] = idgMaestra;
            row["UUID"] = uuid;
            row["FileName"] = Path.GetFileName(currentFile);
            row["FullFileName"] = currentFile;
            row["Tipo"] = tipo;
            row["Message"] = message;
            // A null origin or type is stored as DBNull rather than as an empty string.
            row["Origen"] = (object)origen ?? DBNull.Value;
            row["TipoComprobante"] = (object)tipoComprobante ?? DBNull.Value;
            row["Fecha"] = DateTime.Now;
            row.Table.Rows.Add(row);
        }

        void AddResume(string uuid, string origen, string tipo, string resultado)
        {
            // Uses the table's plain NewRow, so summary rows get none of the bookkeeping columns
            // that the NewRow helper sets.
            var row = data.Tables["ResumeImport"].NewRow();
            row["UUID"] = uuid;
            row["FileName"] = Path.GetFileName(currentFile);
            row["FullFileName"] = currentFile;
            row["Origen"] = (object)origen ?? DBNull.Value;
            row["TipoComprobante"] = (object)tipo ?? DBNull.Value;
            row["Resultado"] = resultado;
            row.Table.Rows.Add(row);
        }

        /// <summary>
        /// Records the failed file together with its full text, then copies it to the error folder
        /// when one is configured.
        /// </summary>
        void AddFail(string file, string message)
        {
            var row = NewRow("FailImportXml");
            row["FileName"] = Path.GetFileName(file);
            row["FullFileName"] = file;
            row["Message"] = message;
            row["Fecha"] = DateTime.Now;
            // The file is read again here; if it no longer exists the Xml column is empty.
            row["Xml"] = File.Exists(file) ? File.ReadAllText(file) : "";
            row.Table.Rows.Add(row);
            // Copying happens only when an error folder is configured and the file still exists.
            if (!string.IsNullOrWhiteSpace(LoaderSettings.FolderErrorsDefault) && File.Exists(file))
            {
                Directory.CreateDirectory(LoaderSettings.FolderErrorsDefault);
                // Overwrite is true, so a file of the same name already in the folder is replaced.
                File.Copy(file, Path.Combine(LoaderSettings.FolderErrorsDefault, Path.GetFileName(file)), true);
                // Without KeepFiles the copy in the error folder is the only one left.
                if (!LoaderSettings.KeepFiles) File.Delete(file);
            }
        }

        /// <summary>A new row of the table, numbered Count+1, with the bookkeeping columns every table has.</summary>
        DataRow NewRow(string table)
        {
            // The row is not added to the table here. The caller must add it before the next
            // NewRow on the same table, or both rows get the same number.
            var t = data.Tables[table];
            // For example, a table holding 3 rows gives the new row number 4 in both CVE_ENC and
            // NUM_DOC.
            int id = t.Rows.Count + 1;
            var row = t.NewRow();
            row["CVE_ENC"] = id;
            row["CVE_BLOQ"] = DBNull.Value;
            row["NUM_DOC"] = id;
            row["FHA_ALTA"] = DateTime.Now;
            row["USUARIO"] = LoaderSettings.User;
            // Rows start with no parent and as the first line (CONT_ENC 1). Detail rows override
            // these values.
            row["NUMDOCPADRE"] = 0;
            row["BLQPADRE"] = 0;
            row["CONT_ENC"] = 1;
            return row;
        }

        /// <summary>Copies each attribute of the element into the row's column of the same name, where there is one.</summary>
        static void FillAttributes(DataRow row, XmlElement e)
        {
            // Columns with no matching attribute keep whatever the row already holds.
            foreach (XmlAttribute a in e.Attributes)
            {
                // Attribute names match column names without regard to case or namespace prefix.
                var col = row.Table.Columns.Cast<DataColumn>().FirstOrDefault(c => string.Equals(c.ColumnName, a.LocalName, StringComparison.OrdinalIgnoreCase));
                // Columns whose names start with "Id" are never filled this way, so a link column
                // such as OperacionId cannot be overwritten by an attribute. An empty attribute is
                // skipped too.
                if (col == null || col.ColumnName.StartsWith("Id") || a.Value == "") continue;
                // Non-string columns are converted with the invariant culture, so "1234.50"
                // becomes 1234.50. A value that cannot be converted throws, and the file fails.
                row[col] = col.DataType == typeof(string) ? (object)a.Value : Convert.ChangeType(a.Value, col.DataType, CultureInfo.InvariantCulture);
            }
        }

        /// <summary>
        /// Yields each root itself plus all its descendants whose local name matches, in document
        /// order; a null root array yields nothing. Nested elements of the same name both come
        /// back.
        /// </summary>
        static IEnumerable<XmlElement> Elements(IEnumerable<XmlElement> roots, string localName) =>
            (roots ?? Enumerable.Empty<XmlElement>()).SelectMany(r => new[] { r }.Concat(r.GetElementsByTagName("*").Cast<XmlElement>())).Where(e => e.LocalName == localName);

        /// <summary>
        /// Parsed with the invariant culture. A text that is not a date throws, and the file fails.
        /// </summary>
        static DateTime Date(string s) => DateTime.Parse(s, CultureInfo.InvariantCulture);

        // ---- the voucher: gMaestra, header, details, taxes ---------------------------------------------------------

        int Load_gMaestra(ComprobanteBase c, ComprobanteEmisor emisor, ComprobanteReceptor receptor, ComprobanteImpuestos impuestos, XmlElement[] complemento, string xml)
        {
            // Must run before every other step for the voucher, because they all read its row.
            var row = NewRow("gMaestra");
            // Taken before the row is added, since the row's own number is the value that callers
            // get back.
            int id = Convert.ToInt32(row["NUM_DOC"]);
            var timbre = Elements(complemento, "TimbreFiscalDigital").FirstOrDefault();
            // Any Nomina element among the complements makes the voucher a payroll receipt. That
            // check wins over the issuer test below.
            bool nomina = Elements(complemento, "Nomina").Any();
            string company = LoaderSettings.RFCCompany ?? "";
            string tipo = TipoComprobante(c.TipoDeComprobante);
            // When the issuer's RFC matches RFCCompany (ignoring case), the company issued the
            // voucher and the origin is Facturak; otherwise the company received it and the origin
            // is ValidaNET.
            string origen = nomina ? TypesEnums.OrigenDatos.ReciboNET
                : string.Equals(emisor?.Rfc, company, StringComparison.OrdinalIgnoreCase) ? TypesEnums.OrigenDatos.Facturak : TypesEnums.OrigenDatos.ValidaNET;
            var fechaFacturacion = Date(c.Fecha);
            // With no stamp the stamp date falls back to the invoice date.
            var fechaTimbrado = timbre != null ? Date(timbre.GetAttribute("FechaTimbrado")) : fechaFacturacion;
            // Year and month come from the stamp date only when TipoFecha is exactly "Fecha de
            // Timbrado"; any other value uses the invoice date.
            var fechaPeriodo = LoaderSettings.TipoFecha == "Fecha de Timbrado" ? fechaTimbrado : fechaFacturacion;
            // The first grouping matching both origin and type wins. Failing that, the first
            // matching the origin alone. With neither, AgrupacionId is DBNull.
            var grouping = LoaderSettings.Aroupings?.FirstOrDefault(a => a.Source == origen && a.TypeCFDI == tipo)
                ?? LoaderSettings.Aroupings?.FirstOrDefault(a => a.Source == origen);
            // Adds up the Importe of the entries with the given tax code. A null list gives 0.
            decimal Sum(ComprobanteImpuesto[] list, string impuesto) => list?.Where(i => i.Impuesto == impuesto).Sum(i => i.Importe) ?? 0m;

            row["UUID"] = timbre?.GetAttribute("UUID");
            row["Version"] = c.Version;
            row["Serie"] = c.Serie;
            row["Folio"] = c.Folio;
            row["FechaFacturacion"] = fechaFacturacion;
            row["FechaTimbrado"] = fechaTimbrado;
            row["Anio"] = fechaPeriodo.Year;
            // The month picks a name by index: month 3 gives Meses[2], "Marzo".
            row["Mes"] = Meses[fechaPeriodo.Month - 1];
            row["TipoComprobante"] = tipo;
            row["Origen"] = origen;
            row["AgrupacionId"] = grouping != null ? (object)grouping.Id : DBNull.Value;
            row["RFCEmisor"] = emisor?.Rfc;
            row["RazonSocialEmisor"] = emisor?.Nombre;
            row["RFCReceptor"] = receptor?.Rfc;
            row["RazonSocialReceptor"] = receptor?.Nombre;
            row["Moneda"] = c.Moneda;
            // A TipoCambio of 0 (left out of the voucher) is stored as 1.
            row["TipoCambio"] = c.TipoCambio == 0 ? 1 : c.TipoCambio;
            row["FormaDePago"] = c.FormaPago;
            row["MetodoDePago"] = c.MetodoPago;
            row["LugarExpedicion"] = c.LugarExpedicion;
            row["Subtotal"] = c.SubTotal;
            row["Descuento"] = c.Descuento;
            // Code 002 is IVA, 003 is IEPS and 001 is ISR. Transfers and retentions are summed
            // separately.
            row["Iva"] = Sum(impuestos?.Traslados, "002");
            row["Ieps"] = Sum(impuestos?.Traslados, "003");
            row["IvaRetenido"] = Sum(impuestos?.Retenciones, "002");
            row["IsrRetenido"] = Sum(impuestos?.Retenciones, "001");
            row["Total"] = c.Total;
            // Not yet checked against the SAT: the validation marks it valid later, as for the other imports.
            row["IsValid"] = false;
            row["Informacion"] = "No se ha validado este documento.";
            row["Cancelado"] = false;
            row["Xml"] = xml;
            row["FileName"] = Path.GetFileName(currentFile);
            row["FullFileName"] = currentFile;
            row.Table.Rows.Add(row);
            // The caller passes this number to every later step as IdgMaestra.
            return id;
        }

        /// <summary>The month names gMaestra keeps in Mes (the screens and queries filter by "Marzo").</summary>
        static readonly string[] Meses = { "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre" };

        /// <summary>The name of a tax code (001 ISR, 002 IVA, 003 IEPS) as the tax books keep it.</summary>
        static string NombreImpuesto(string clave) => clave == "001" ? "ISR" : clave == "002" ? "IVA" : clave == "003" ? "IEPS" : clave;

        /// <summary>The voucher type name gMaestra keeps for the CFDI letter (I ingreso, E egreso …), as the screens and groupings read it.</summary>
        static string TipoComprobante(string letra)
        {
            // Letters other than the five listed are stored lowercased, and a null letter becomes
            // "".
            switch (letra)
            {
                case "I": return "ingreso";
                case "E": return "egreso";
                case "T": return "traslado";
                case "N": return "nomina";
                case "P": return "pago";
                default: return (letra ?? "").ToLower();
            }
        }

        /// <summary>
        /// Builds the voucher's header. It repeats part of the gMaestra row so the header can be
        /// read on its own.
        /// </summary>
        int Load_gComprobanteEnc(ComprobanteBase c, ComprobanteEmisor emisor, ComprobanteReceptor receptor, ComprobanteImpuestos impuestos, int IdgMaestra)
        {
            var row = NewRow("gComprobanteENC");
            int id = Convert.ToInt32(row["NUM_DOC"]);
            // The gMaestra row is found by position, relying on gMaestra's NUM_DOC being its index
            // plus one.
            var maestra = data.Tables["gMaestra"].Rows[IdgMaestra - 1];
            row["IdgMaestra"] = IdgMaestra;
            row["UUID"] = maestra["UUID"];
            // These columns are copied from gMaestra rather than worked out again, so both rows
            // agree on them.
            foreach (var col in new[] { "FechaTimbrado", "Iva", "RazonSocialEmisor", "RazonSocialReceptor", "Origen", "Xml", "IsValid", "Cancelado" })
                row[col] = maestra[col];
            row["Version"] = c.Version;
            row["Serie"] = c.Serie;
            row["Folio"] = c.Folio;
            row["Fecha"] = Date(c.Fecha);
            row["TipoComprobante"] = maestra["TipoComprobante"];
            row["RFCEmisor"] = emisor?.Rfc;
            row["RFCReceptor"] = receptor?.Rfc;
            row["LugarExpedicion"] = c.LugarExpedicion;
            row["UsoCFDI"] = receptor?.UsoCFDI;
            row["Moneda"] = c.Moneda;
            // Same rule as in gMaestra: a TipoCambio of 0 is stored as 1.
            row["TipoCambio"] = c.TipoCambio == 0 ? 1 : c.TipoCambio;
            row["FormaPago"] = c.FormaPago;
            row["MetodoPago"] = c.MetodoPago;
            row["Subtotal"] = c.SubTotal;
            row["Descuento"] = c.Descuento;
            // A voucher without a taxes node gets 0 for both totals.
            row["TotalImpuestosTrasladados"] = impuestos?.TotalImpuestosTrasladados ?? 0m;
            row["TotalImpuestosRetenidos"] = impuestos?.TotalImpuestosRetenidos ?? 0m;
            row["Total"] = c.Total;
            row.Table.Rows.Add(row);
            return id;
        }

        /// <summary>
        /// Writes one detail row per concept and, below each one, a row per tax on that concept.
        /// </summary>
        void Load_gComprobanteDet(ComprobanteConcepto[] conceptos, int IdComprobante)
        {
            // The UUID is read from the header row, so the header must already be in the table.
            var uuid = data.Tables["gComprobanteENC"].Rows[IdComprobante - 1]["UUID"];
            // Lines are numbered from 1 in the order the concepts appear.
            int renglon = 0;
            foreach (var concepto in conceptos ?? new ComprobanteConcepto[0])
            {
                renglon++;
                // A detail row carries its header's number in NUM_DOC and its line in CONT_ENC.
                var row = NewRow("gComprobanteDET");
                row["CVE_ENC"] = IdComprobante;
                row["NUM_DOC"] = IdComprobante;
                row["CONT_ENC"] = renglon;
                row["Renglon"] = renglon;
                row["ClaveProdServ"] = concepto.ClaveProdServ;
                row["NoIdentificacion"] = concepto.NoIdentificacion;
                row["Cantidad"] = concepto.Cantidad;
                row["ClaveUnidad"] = concepto.ClaveUnidad;
                row["Unidad"] = concepto.Unidad;
                row["Descripcion"] = concepto.Descripcion;
                row["ValorUnitario"] = concepto.ValorUnitario;
                row["Importe"] = concepto.Importe;
                row["Descuento"] = concepto.Descuento;
                row["ObjetoImp"] = concepto.ObjetoImp;
                row.Table.Rows.Add(row);
                // Transfers come first, then retentions, each tagged with its kind in Tipo.
                foreach (var (tipo, list) in new[] { ("Traslado", concepto.Impuestos?.Traslados), ("Retencion", concepto.Impuestos?.Retenciones) })
                    foreach (var imp in list ?? new ComprobanteImpuesto[0])
                    {
                        // A concept's tax rows link to it by the voucher's UUID and the line
                        // number, not by a row number.
                        var t = NewRow("ImpuestoProducto");
                        t["UUIDMaestra"] = uuid;
                        t["Renglon"] = renglon;
                        t["ClaveProdServ"] = concepto.ClaveProdServ;
                        t["Tipo"] = tipo;
                        t["Impuesto"] = imp.Impuesto;
                        t["TipoFactor"] = imp.TipoFactor;
                        t["TasaOCuota"] = imp.TasaOCuota;
                        t["Base"] = imp.Base;
                        t["Importe"] = imp.Importe;
                        t.Table.Rows.Add(t);
                    }
            }
        }

        /// <summary>
        /// Voucher-level taxes, linked by the gMaestra number and by UUID.
        /// </summary>
        void Load_Impuestos(ComprobanteImpuestos impuestos, int IdMaestra)
        {
            var uuid = data.Tables["gMaestra"].Rows[IdMaestra - 1]["UUID"];
            // A null taxes node or a null list adds no rows.
            foreach (var imp in impuestos?.Traslados ?? new ComprobanteImpuesto[0])
            {
                var row = NewRow("ImpuestosTraslados");
                // IdComprobante here holds the gMaestra number, not the header's number.
                row["IdComprobante"] = IdMaestra;
                row["UUIDMaestra"] = uuid;
                row["Impuesto"] = imp.Impuesto;
                row["NombreImpuesto"] = NombreImpuesto(imp.Impuesto);
                row["TipoFactor"] = imp.TipoFactor;
                row["TasaOCuota"] = imp.TasaOCuota;
                row["Base"] = imp.Base;
                row["Importe"] = imp.Importe;
                row.Table.Rows.Add(row);
            }
            // Retention rows have no factor, rate or base; only the code, its name and the amount
            // are kept.
            foreach (var imp in impuestos?.Retenciones ?? new ComprobanteImpuesto[0])
            {
                var row = NewRow("ImpuestosRetenciones");
                row["IdComprobante"] = IdMaestra;
                row["UUIDMaestra"] = uuid;
                row["Impuesto"] = imp.Impuesto;
                row["NombreImpuesto"] = NombreImpuesto(imp.Impuesto);
                row["Importe"] = imp.Importe;
                row.Table.Rows.Add(row);
            }
        }

        // ---- CFDI 4.0: the steps Load_gMaestra_40All runs --------------------------------------------------------

        int Load_gMaestra_40(Cfd40.Comprobante cfdi40, DataSet dataSetXml, string xmlcadena) =>
            Load_gMaestra(cfdi40, cfdi40.Emisor, cfdi40.Receptor, cfdi40.Impuestos, cfdi40.Complemento?.Any, xmlcadena);

        /// <summary>
        /// The 4.0 voucher is passed through the shared header loader.
        /// </summary>
        int Load_gComprobanteEnc_40(Cfd40.Comprobante cfdi40, DataSet dataSetXml, int IdgMaestra) =>
            Load_gComprobanteEnc(cfdi40, cfdi40.Emisor, cfdi40.Receptor, cfdi40.Impuestos, IdgMaestra);

        /// <summary>
        /// The 4.0 concepts go through the shared detail loader.
        /// </summary>
        void Load_gComprobanteDet_40(Cfd40.Comprobante cfdi40, int IdComprobante) => Load_gComprobanteDet(cfdi40.Conceptos, IdComprobante);
        /// <summary>
        /// Only the transfers are passed, so this call writes no retention rows.
        /// </summary>
        void Load_ImpuestosTraslados_40(Cfd40.Comprobante cfdi40, int IdMaestra) => Load_Impuestos(new ComprobanteImpuestos { Traslados = cfdi40.Impuestos?.Traslados }, IdMaestra);
        /// <summary>
        /// Only the retentions are passed, so this call writes no transfer rows.
        /// </summary>
        void Load_ImpuestosRetenciones_40(Cfd40.Comprobante cfdi40, int IdMaestra) => Load_Impuestos(new ComprobanteImpuestos { Retenciones = cfdi40.Impuestos?.Retenciones }, IdMaestra);

        /// <summary>
        /// Each 4.0 relation group is wrapped in a 3.3 voucher holding just that group and sent
        /// through the 3.3 loader, once per group.
        /// </summary>
        void Load_CFDIRelacionados_40(Cfd40.Comprobante cfdi40, int IdMaestra)
        {
            // A voucher with no relation groups adds nothing.
            foreach (var rel in cfdi40.CfdiRelacionados ?? new Cfd40.ComprobanteCfdiRelacionados[0])
                Load_CFDIRelacionados_33(new Cfd33.Comprobante
                {
                    CfdiRelacionados = new Cfd33.ComprobanteCfdiRelacionados
                    {
                        TipoRelacion = rel.TipoRelacion,
                        CfdiRelacionado = rel.CfdiRelacionado?.Select(r => new Cfd33.ComprobanteCfdiRelacionadosCfdiRelacionado { UUID = r.UUID }).ToArray()
                            ?? new Cfd33.ComprobanteCfdiRelacionadosCfdiRelacionado[0]
                    }
                }, IdMaestra);
        }

        /// <summary>
        /// Foreign trade rows come from the 4.0 complements through the shared loader.
        /// </summary>
        void CargarComplementosComercioExterior40(Cfd40.Comprobante cfdi40, int IdgMaestra) => Load_ComercioExterior(cfdi40.Complemento?.Any, IdgMaestra);
        /// <summary>
        /// Reads the third-party data straight from the stored XML of the voucher's gMaestra row.
        /// </summary>
        void Load_ACuentaTerceros_40(Cfd40.Comprobante cfdi40, int IdgMaestra)
        {
            var doc = new XmlDocument();
            // The XML text stored in gMaestra is parsed again here.
            doc.LoadXml(data.Tables["gMaestra"].Rows[IdgMaestra - 1]["Xml"].ToString());
            int renglon = 0;
            // The line number counts every element named Concepto in the document, in document
            // order.
            foreach (var concepto in doc.GetElementsByTagName("*").Cast<XmlElement>().Where(e => e.LocalName == "Concepto"))
            {
                renglon++;
                // Only ACuentaTerceros elements that are direct children of the concept give rows.
                foreach (var tercero in concepto.ChildNodes.OfType<XmlElement>().Where(e => e.LocalName == "ACuentaTerceros"))
                {
                    var row = NewRow("ACuentaTerceros");
                    // Each row is linked by the gMaestra number and by the concept's line number.
                    row["gMaestraID"] = IdgMaestra;
                    row["Renglon"] = renglon;
                    FillAttributes(row, tercero);
                    row.Table.Rows.Add(row);
                }
            }
        }

        // ---- CFDI 3.3 ----------------------------------------------------------------------------------------------

        void Load_gMaestra_33All(DataSet dataSetXml, Cfd33.Comprobante cfdi33, string xmlcadena, string xmlPath)
        {
            // Both start at 0 so the catch can run even when gMaestra itself failed.
            int IdgMaestra = 0, IdComprobante = 0;
            try
            {
                // gMaestra comes first, because every later step looks up its row by this number.
                IdgMaestra = Load_gMaestra(cfdi33, cfdi33.Emisor, cfdi33.Receptor, cfdi33.Impuestos, cfdi33.Complemento?.Any, xmlcadena);
                Load_CFDIRelacionados_33(cfdi33, IdgMaestra);
                // The header needs the gMaestra row; the detail step then needs the header's
                // number.
                IdComprobante = Load_gComprobanteEnc(cfdi33, cfdi33.Emisor, cfdi33.Receptor, cfdi33.Impuestos, IdgMaestra);
                Load_gComprobanteDet(cfdi33.Conceptos, IdComprobante);
                Load_Impuestos(cfdi33.Impuestos, IdgMaestra);
                // Addenda and meal vouchers are read again from the file path. Fuel statements are
                // read from the XML text.
                Load_Addenda_32_33_40(xmlPath, IdgMaestra);
                Load_ValesDeDespensa_32_33_40(xmlPath, IdgMaestra);
                Load_ComercioExterior(cfdi33.Complemento?.Any, IdgMaestra);
                Load_EstadoDeCuentaCombustible_33_40(xmlcadena, IdgMaestra);
                // Payments complement 1.0 rows; they also set FechaPago and MontoPago on the
                // voucher.
                Load_ComplementosPagos10(cfdi33.Complemento?.Any, IdgMaestra);
                // May append further gMaestra and header rows, one for each payroll receipt after
                // the first.
                Load_gRecibos_32_33_40(xmlPath, null, cfdi33, null, IdgMaestra, IdComprobante, dataSetXml);
                // The last gMaestra row is this voucher or a copy made by InsertGenericDOC, so it
                // carries the same Origen.
                LoadBooks(cfdi33, cfdi33.Emisor, cfdi33.Receptor, cfdi33.Conceptos, cfdi33.Complemento?.Any,
                    data.Tables["gMaestra"].Rows[data.Tables["gMaestra"].Rows.Count - 1]["Origen"].ToString());
            }
            catch (Exception e)
            {
                // Trims every non-log table back to the counts from before this file, so no
                // partial voucher stays in the batch.
                RemoveRowTablesBulk(IdgMaestra, IdComprobante, 0, false);
                // Load logs this as "Error: Load_gMaestra_33All: " followed by the original
                // message.
                throw new Exception("Load_gMaestra_33All: " + e.Message);
            }
        }

        /// <summary>Payments complement 1.0 (pago10): one ComplementosPagosPago per Pago, its documents and taxes.</summary>
        void Load_ComplementosPagos10(XmlElement[] complemento, int IdgMaestra)
        {
            // Every Pago element anywhere in the complements gives one row, whichever Pagos node
            // it sits in.
            foreach (var pago in Elements(complemento, "Pago"))
            {
                var row = NewRow("ComplementosPagosPago");
                // The payment row links to the voucher through the gMaestra number.
                row["OperacionId"] = IdgMaestra;
                // The version is read from the parent Pagos element.
                row["Version"] = ((XmlElement)pago.ParentNode).GetAttribute("Version");
                FillAttributes(row, pago);
                row.Table.Rows.Add(row);
                var maestra = data.Tables["gMaestra"].Rows[IdgMaestra - 1];
                // Only the first payment fills FechaPago and MontoPago on gMaestra; later payments
                // leave them as they are.
                if (maestra["FechaPago"] is DBNull) { maestra["FechaPago"] = row["FechaPago"]; maestra["MontoPago"] = row["Monto"]; }
                foreach (var docto in pago.ChildNodes.OfType<XmlElement>().Where(e => e.LocalName == "DoctoRelacionado"))
                {
                    var d = NewRow("ComplementosPagosDoctoRelacionado");
                    // Each related document links to the NUM_DOC of its payment row, not to the
                    // voucher.
                    d["OperacionId"] = row["NUM_DOC"];
                    FillAttributes(d, docto);
                    // Set explicitly because FillAttributes skips columns whose names start with
                    // "Id".
                    d["IdDocumento"] = docto.GetAttribute("IdDocumento");
                    d.Table.Rows.Add(d);
                }
            }
        }

        // ---- complements and addenda (3.3 and 4.0) -----------------------------------------------------------------

        static XmlElement[] ReadElements(string xmlPathOrText)
        {
            // Accepts either XML text or a file path. Text beginning with "<" after leading
            // whitespace is parsed; anything else is loaded as a path.
            var doc = new XmlDocument();
            if (xmlPathOrText.TrimStart().StartsWith("<")) doc.LoadXml(xmlPathOrText); else doc.Load(xmlPathOrText);
            // Only the document element is returned, since Elements searches everything under it.
            return new[] { doc.DocumentElement };
        }

        void Load_Addenda_32_33_40(string xmlPath, int IdgMaestra)
        {
            // Every Addenda element in the file, each searched below.
            var addenda = Elements(ReadElements(xmlPath), "Addenda").ToArray();
            var uuid = data.Tables["gMaestra"].Rows[IdgMaestra - 1]["UUID"];
            // Each element inside an addenda is checked for an order number.
            foreach (var e in addenda.SelectMany(a => a.GetElementsByTagName("*").Cast<XmlElement>()))
            {
                // An element named NumOrden gives its inner text. Any other element gives its
                // NumOrden attribute, if it has one.
                var numOrden = e.LocalName == "NumOrden" ? e.InnerText : e.HasAttribute("NumOrden") ? e.GetAttribute("NumOrden") : null;
                // Blank or whitespace values give no row.
                if (string.IsNullOrWhiteSpace(numOrden)) continue;
                var row = NewRow("AddendaNumOrden");
                row["UUIDMaestra"] = uuid;
                row["NumOrden"] = numOrden.Trim();
                row.Table.Rows.Add(row);
            }
        }

        /// <summary>
        /// Meal voucher complements: one header row each, and a detail row for each Concepto under
        /// it.
        /// </summary>
        void Load_ValesDeDespensa_32_33_40(string xmlPath, int IdgMaestra)
        {
            var uuid = data.Tables["gMaestra"].Rows[IdgMaestra - 1]["UUID"];
            // Each ValesDeDespensa element becomes one header row linked by the voucher's UUID.
            foreach (var vales in Elements(ReadElements(xmlPath), "ValesDeDespensa"))
            {
                var enc = NewRow("ValesDeDespensaENC");
                enc["UUIDMaestra"] = uuid;
                FillAttributes(enc, vales);
                enc.Table.Rows.Add(enc);
                // Every Concepto element under this complement gives one detail row.
                foreach (var concepto in Elements(new[] { vales }, "Concepto"))
                {
                    // A detail row carries its header's number in NUM_DOC.
                    var det = NewRow("ValesDeDespensaDET");
                    // The header's number goes into both CVE_ENC and NUM_DOC, replacing the detail
                    // row's own numbering.
                    det["CVE_ENC"] = enc["NUM_DOC"];
                    det["NUM_DOC"] = enc["NUM_DOC"];
                    FillAttributes(det, concepto);
                    det.Table.Rows.Add(det);
                }
            }
        }

        /// <summary>
        /// Three levels: complement, goods, and specific descriptions. Each level links to its
        /// parent by the parent row's NUM_DOC.
        /// </summary>
        void Load_ComercioExterior(XmlElement[] complemento, int IdgMaestra)
        {
            var uuid = data.Tables["gMaestra"].Rows[IdgMaestra - 1]["UUID"];
            foreach (var ce in Elements(complemento, "ComercioExterior"))
            {
                var row = NewRow("ComercioExterior");
                // Only the top level links to gMaestra and the UUID.
                row["OperacionId"] = IdgMaestra;
                row["UUIDMaestra"] = uuid;
                FillAttributes(row, ce);
                row.Table.Rows.Add(row);
                foreach (var m in Elements(new[] { ce }, "Mercancia"))
                {
                    var mr = NewRow("ComercioExteriorMercancia");
                    // The goods row links to the NUM_DOC of its ComercioExterior row.
                    mr["OperacionId"] = row["NUM_DOC"];
                    FillAttributes(mr, m);
                    mr.Table.Rows.Add(mr);
                    foreach (var d in Elements(new[] { m }, "DescripcionesEspecificas"))
                    {
                        var dr = NewRow("MercanciaDescripcionEspecifica");
                        // The description row links to the NUM_DOC of its goods row.
                        dr["OperacionId"] = mr["NUM_DOC"];
                        FillAttributes(dr, d);
                        dr.Table.Rows.Add(dr);
                    }
                }
            }
        }

        /// <summary>
        /// Every EstadoDeCuentaCombustible element in the XML text gives one row, linked by the
        /// voucher's UUID.
        /// </summary>
        void Load_EstadoDeCuentaCombustible_33_40(string xmlcadena, int IdgMaestra)
        {
            var uuid = data.Tables["gMaestra"].Rows[IdgMaestra - 1]["UUID"];
            foreach (var ec in Elements(ReadElements(xmlcadena), "EstadoDeCuentaCombustible"))
            {
                var row = NewRow("EstadoDeCuentaCombustible");
                row["UUIDMaestra"] = uuid;
                FillAttributes(row, ec);
                row.Table.Rows.Add(row);
            }
        }

        /// <summary>
        /// Payroll receipts: one gRecibos row per Nomina complement. The first belongs to the voucher itself; each
        /// further one becomes its own voucher (InsertGenericDOC) with UUID "uuid-n" and the receipt's totals.
        /// </summary>
        void Load_gRecibos_32_33_40(string xmlPath, object cfdi32, Cfd33.Comprobante cfdi33, Cfd40.Comprobante cfdi40, int IdgMaestra, int IdComprobante, DataSet dataSetXml)
        {
            // The 4.0 complements are used when present, otherwise the 3.3 ones.
            var complemento = cfdi40?.Complemento?.Any ?? cfdi33?.Complemento?.Any;
            var nominas = Elements(complemento, "Nomina").ToList();
            // The original voucher's row. Its UUID and receiver RFC are used for every receipt.
            var maestra = data.Tables["gMaestra"].Rows[IdgMaestra - 1];
            string uuid = maestra["UUID"].ToString();
            for (int i = 0; i < nominas.Count; i++)
            {
                var n = nominas[i];
                // A missing attribute counts as 0. Values are parsed with the invariant culture,
                // and a value that cannot be parsed throws.
                decimal Dec(string a) => n.HasAttribute(a) ? decimal.Parse(n.GetAttribute(a), CultureInfo.InvariantCulture) : 0m;
                int idMaestra = IdgMaestra, idComprobante = IdComprobante;
                // The payroll key is the UUID without hyphens plus the receipt index: "AB-CD"
                // gives "ABCD0", "ABCD1" and so on.
                string uuidRecibo = uuid, clave = uuid.Replace("-", "") + i;
                // For example, perceptions of 1000 plus other payments of 50, less deductions of
                // 200, give subtotal 1050, discount 200 and total 850.
                decimal subtotal = Dec("TotalPercepciones") + Dec("TotalOtrosPagos"), descuento = Dec("TotalDeducciones");
                // The first receipt is written onto the voucher's own gMaestra row; it gets no
                // copy.
                if (i == 0)
                {
                    maestra["TipoNomina"] = n.GetAttribute("TipoNomina");
                    maestra["ClaveNomina"] = clave;
                    maestra["PeriodicidadPago"] = n.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName == "Receptor")?.GetAttribute("PeriodicidadPago");
                }
                else
                {
                    // Later receipts get UUIDs "uuid-1", "uuid-2" and so on.
                    uuidRecibo = $"{uuid}-{i}";
                    // Adds copies of the gMaestra and header rows. The new numbers come back
                    // through idMaestra and idComprobante.
                    InsertGenericDOC(ref idMaestra, ref idComprobante, uuid, uuidRecibo, true, subtotal, descuento, subtotal - descuento,
                        n.GetAttribute("TipoNomina"), clave, false, DateTime.MinValue, 0, "", "", "");
                }
                // FechaPago goes on the gMaestra row this receipt belongs to; without the
                // attribute it is DBNull.
                data.Tables["gMaestra"].Rows[idMaestra - 1]["FechaPago"] = n.HasAttribute("FechaPago") ? (object)Date(n.GetAttribute("FechaPago")) : DBNull.Value;
                // One gRecibos row for each receipt, linked to its own gMaestra and header rows.
                var row = NewRow("gRecibos");
                row["IdOperation"] = idMaestra;
                row["ComprobanteId"] = idComprobante;
                row["ClaveNomina"] = clave;
                row["UUID"] = uuidRecibo;
                // The receipt's own attributes are filled first. The payroll Receptor's attributes
                // then overwrite any columns of the same name.
                FillAttributes(row, n);
                var receptor = n.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName == "Receptor");
                if (receptor != null) FillAttributes(row, receptor);
                // The RFC always comes from the original voucher's receiver, even for the copies.
                row["RFC"] = maestra["RFCReceptor"];
                row.Table.Rows.Add(row);
            }
        }

        /// <summary>
        /// Adds a voucher that repeats the one at IdgMaestra under another UUID (a further payroll receipt or payment
        /// of the same file): a copy of its gMaestra and gComprobanteENC rows with the amounts given. The new numbers
        /// come back in IdgMaestra and IdComprobante.
        /// </summary>
        void InsertGenericDOC(ref int IdgMaestra, ref int IdComprobante, string UUIDMaestra, string UUIDNuevo, bool esNomina,
            decimal subtotal, decimal descuento, decimal total, string tipoNomina, string claveNomina,
            bool esPago, DateTime fechaPago, decimal montoPago, string versionPago, string serie, string folio)
        {
            // The voucher being copied, found by position.
            var source = data.Tables["gMaestra"].Rows[IdgMaestra - 1];
            var row = NewRow("gMaestra");
            // Every column is copied except the number and creation time set by NewRow, so the
            // user and the other bookkeeping columns come from the source row.
            foreach (DataColumn c in row.Table.Columns)
                if (!new[] { "CVE_ENC", "NUM_DOC", "FHA_ALTA" }.Contains(c.ColumnName)) row[c] = source[c];
            // The copy needs its own UUID to be told apart from the original.
            row["UUID"] = UUIDNuevo;
            // Payroll copies take the receipt's amounts and payroll key in place of the
            // original's.
            if (esNomina)
            {
                row["Subtotal"] = subtotal;
                row["Descuento"] = descuento;
                row["Total"] = total;
                row["TipoNomina"] = tipoNomina;
                row["ClaveNomina"] = claveNomina;
            }
            if (esPago)
            {
                row["FechaPago"] = fechaPago;
                row["MontoPago"] = montoPago;
            }
            // An empty serie or folio keeps the value from the source.
            if (!string.IsNullOrEmpty(serie)) row["Serie"] = serie;
            if (!string.IsNullOrEmpty(folio)) row["Folio"] = folio;
            row.Table.Rows.Add(row);
            // The caller's variable now holds the copy's number, so later rows link to the copy.
            IdgMaestra = Convert.ToInt32(row["NUM_DOC"]);

            // A header copy is made only when the source had a header (number above 0).
            if (IdComprobante > 0)
            {
                var encSource = data.Tables["gComprobanteENC"].Rows[IdComprobante - 1];
                var enc = NewRow("gComprobanteENC");
                foreach (DataColumn c in enc.Table.Columns)
                    if (!new[] { "CVE_ENC", "NUM_DOC", "FHA_ALTA" }.Contains(c.ColumnName)) enc[c] = encSource[c];
                // The header copy points at the new gMaestra row and takes its UUID.
                enc["IdgMaestra"] = IdgMaestra;
                enc["UUID"] = UUIDNuevo;
                if (esNomina) { enc["Subtotal"] = subtotal; enc["Descuento"] = descuento; enc["Total"] = total; }
                enc.Table.Rows.Add(enc);
                IdComprobante = Convert.ToInt32(enc["NUM_DOC"]);
            }
        }

        /// <summary>
        /// Takes out every row the voucher being loaded left in the tables: a voucher's rows are the last ones of each
        /// table, so each table goes back to the row count it had when the voucher started (the log tables stay).
        /// </summary>
        void RemoveRowTablesBulk(int IdgMaestra, int IdComprobante, int paso, bool keepMaestra)
        {
            // Works from the rowsAtStart snapshot alone. The number and step arguments do not
            // change which rows go.
            foreach (DataTable t in data.Tables)
            {
                // Log and summary rows from earlier files are kept.
                if (t.TableName == "gBitacora" || t.TableName == "FailImportXml" || t.TableName == "ResumeImport") continue;
                if (keepMaestra && t.TableName == "gMaestra") continue;
                // A table missing from the snapshot is left alone. For example, a table that held
                // 4 rows at the start and now holds 6 loses its last 2.
                if (!rowsAtStart.TryGetValue(t.TableName, out var count)) continue;
                while (t.Rows.Count > count) t.Rows.RemoveAt(t.Rows.Count - 1);
            }
        }

        // ---- additional books (clients, suppliers, workers, products) ------------------------------------------

        void Load_eClient_40(Cfd40.Comprobante c, string tipoFactura) { if (tipoFactura == TypesEnums.OrigenDatos.Facturak) AddPerson("eClient", c.Receptor?.Rfc, c.Receptor?.Nombre); }
        /// <summary>
        /// These 4.0 book steps check only the origin, not the LoaderSettings flags that LoadBooks
        /// checks.
        /// </summary>
        void Load_eSupplier_40(Cfd40.Comprobante c, string tipoFactura) { if (tipoFactura == TypesEnums.OrigenDatos.ValidaNET) AddPerson("eSupplier", c.Emisor?.Rfc, c.Emisor?.Nombre); }
        void Load_eEmployee_40(DataSet ds, Cfd40.Comprobante c, string tipoFactura) => AddEmployee(c, c.Emisor, c.Receptor, c.Complemento?.Any, tipoFactura);
        void Load_eProduct_40(Cfd40.Comprobante c, string tipoFactura) { if (tipoFactura == TypesEnums.OrigenDatos.Facturak) AddProducts("eProduct", c.Conceptos, null); }
        void Load_eProductSupplier_40(Cfd40.Comprobante c, string tipoFactura) { if (tipoFactura == TypesEnums.OrigenDatos.ValidaNET) AddProducts("eProductSupplier", c.Conceptos, c.Emisor); }
        void Load_eEmployeeConcept_40(DataSet ds, Cfd40.Comprobante c, string tipoFactura) => AddEmployeeConcepts(c.Complemento?.Any, tipoFactura);

        /// <summary>
        /// Adds this voucher's people and products to the additional books, each only when its flag
        /// is on.
        /// </summary>
        void LoadBooks(ComprobanteBase c, ComprobanteEmisor emisor, ComprobanteReceptor receptor, ComprobanteConcepto[] conceptos, XmlElement[] complemento, string origen)
        {
            // Clients are the receivers of vouchers the company issued.
            if (LoaderSettings.Clients && origen == TypesEnums.OrigenDatos.Facturak) AddPerson("eClient", receptor?.Rfc, receptor?.Nombre);
            // Suppliers are the issuers of vouchers the company received.
            if (LoaderSettings.Suppliers && origen == TypesEnums.OrigenDatos.ValidaNET) AddPerson("eSupplier", emisor?.Rfc, emisor?.Nombre);
            // AddEmployee itself ignores anything that is not a payroll receipt.
            if (LoaderSettings.Employees) AddEmployee(c, emisor, receptor, complemento, origen);
            if (LoaderSettings.Products && origen == TypesEnums.OrigenDatos.Facturak) AddProducts("eProduct", conceptos, null);
            // Supplier products are keyed by code and supplier RFC together, so each supplier
            // keeps its own copy of a code.
            if (LoaderSettings.ProductSuppliers && origen == TypesEnums.OrigenDatos.ValidaNET) AddProducts("eProductSupplier", conceptos, emisor);
            // AddEmployeeConcepts itself ignores anything that is not a payroll receipt.
            if (LoaderSettings.ProductEmployees) AddEmployeeConcepts(complemento, origen);
        }

        /// <summary>The book's table in the additional-books data set (created with its columns and key on first use).</summary>
        DataTable Book(string book, string key, params string[] columns)
        {
            // The data set and its master table are made on the first call to any book.
            if (dsAditionals == null)
            {
                dsAditionals = new DataSet("Aditionals");
                // The master table lists each book with a temporary table name, its fields, its
                // key and the Overwrite setting, for the caller to use.
                var master = dsAditionals.Tables.Add("AditionalBooksMaster");
                foreach (var c in new[] { "Book", "TableTemp", "Fields", "FieldsKey" }) master.Columns.Add(c, typeof(string));
                master.Columns.Add("Overwrite", typeof(bool));
                master.PrimaryKey = new[] { master.Columns["Book"] };
            }
            // Columns and key are fixed on first use. Later calls return the existing table
            // whatever columns they name.
            if (!dsAditionals.Tables.Contains(book))
            {
                var t = dsAditionals.Tables.Add(book);
                // ValorUnitario is stored as decimal; every other column is stored as text.
                foreach (var c in columns) t.Columns.Add(c, c == "ValorUnitario" ? typeof(decimal) : typeof(string));
                // The key may span several columns, separated by commas.
                t.PrimaryKey = key.Split(',').Select(k => t.Columns[k]).ToArray();
                // A new GUID makes each book's temporary table name unique.
                dsAditionals.Tables["AditionalBooksMaster"].Rows.Add(book, "TMP_" + book + "_" + Guid.NewGuid().ToString("N"), string.Join(",", columns), key, LoaderSettings.Overwrite);
            }
            return dsAditionals.Tables[book];
        }

        static void AddUnique(DataTable t, params object[] values)
        {
            // Values are given in column order, so each key column's value is found at that
            // column's ordinal.
            var key = t.PrimaryKey.Select(k => values[k.Ordinal]).ToArray();
            // A row with any null or empty key part is dropped. Otherwise the first row for a key
            // wins: two vouchers to the same RFC leave one client, with the first name seen.
            if (key.All(k => k != null && k.ToString() != "") && t.Rows.Find(key) == null) t.Rows.Add(values);
        }

        void AddPerson(string book, string rfc, string nombre) => AddUnique(Book(book, "RFC", "RFC", "RazonSocial"), rfc, nombre);

        /// <summary>
        /// One product for each concept.
        /// </summary>
        void AddProducts(string book, ComprobanteConcepto[] conceptos, ComprobanteEmisor proveedor)
        {
            foreach (var c in conceptos ?? new ComprobanteConcepto[0])
            {
                // The product key is NoIdentificacion, or ClaveProdServ when that is empty.
                var clave = string.IsNullOrEmpty(c.NoIdentificacion) ? c.ClaveProdServ : c.NoIdentificacion;
                // The unit is Unidad when present, otherwise ClaveUnidad.
                if (proveedor == null) AddUnique(Book(book, "Clave", "Clave", "Descripcion", "Medida", "ValorUnitario"), clave, c.Descripcion, c.Unidad ?? c.ClaveUnidad, c.ValorUnitario);
                else AddUnique(Book(book, "Clave,RFCProveedor", "Clave", "Descripcion", "Medida", "ValorUnitario", "RFCProveedor", "RazonSocialProveedor"),
                    clave, c.Descripcion, c.Unidad ?? c.ClaveUnidad, c.ValorUnitario, proveedor.Rfc, proveedor.Nombre);
            }
        }

        /// <summary>A payroll receipt's worker: its payroll receiver's data, the issuer as company, payment method and employer registration (a salary not given is 0).</summary>
        void AddEmployee(ComprobanteBase c, ComprobanteEmisor emisor, ComprobanteReceptor receptor, XmlElement[] complemento, string origen)
        {
            // Only payroll receipts add workers.
            if (origen != TypesEnums.OrigenDatos.ReciboNET) return;
            // Only a Receptor from a namespace containing "nomina" counts, so a Receptor in some
            // other complement is ignored.
            var r = Elements(complemento, "Receptor").FirstOrDefault(e => e.NamespaceURI.Contains("nomina"));
            var patron = Elements(complemento, "Emisor").FirstOrDefault(e => e.NamespaceURI.Contains("nomina"));
            // A missing attribute, or no payroll Receptor at all, gives null.
            string Att(string name) => r?.GetAttributeNode(name)?.Value;
            // The worker is keyed by the voucher receiver's RFC. The accented attribute Antigüedad
            // fills the Antiguedad column, and a missing salary is stored as "0".
            AddUnique(Book("eEmployee", "RFC", "RFC", "Nombre", "Curp", "NumEmpleado", "Departamento", "Puesto", "Antiguedad", "NumSeguridadSocial", "RiesgoPuesto",
                    "TipoRegimen", "TipoJornada", "TipoContrato", "Sindicalizado", "FechaInicioRelLaboral", "PeriodicidadPago", "SalarioBaseCotApor", "SalarioDiarioIntegrado",
                    "CuentaBancaria", "Banco", "ClaveEntFed", "RFCEmpresa", "RazonSocial", "MetodoDePago", "EstatusMigracionEspirit", "RegistroPatronal"),
                receptor?.Rfc, receptor?.Nombre, Att("Curp"), Att("NumEmpleado"), Att("Departamento"), Att("Puesto"), Att("Antigüedad"), Att("NumSeguridadSocial"), Att("RiesgoPuesto"),
                Att("TipoRegimen"), Att("TipoJornada"), Att("TipoContrato"), Att("Sindicalizado"), Att("FechaInicioRelLaboral"), Att("PeriodicidadPago"),
                Att("SalarioBaseCotApor") ?? "0", Att("SalarioDiarioIntegrado") ?? "0",
                Att("CuentaBancaria"), Att("Banco"), Att("ClaveEntFed"), emisor?.Rfc, emisor?.Nombre, c.MetodoPago, "0", patron?.GetAttributeNode("RegistroPatronal")?.Value);
        }

        /// <summary>
        /// Payroll concepts go into the worker products book.
        /// </summary>
        void AddEmployeeConcepts(XmlElement[] complemento, string origen)
        {
            if (origen != TypesEnums.OrigenDatos.ReciboNET) return;
            // Each perception, deduction and other payment is keyed by its Clave together with its
            // kind (P, D or O), so the same Clave under two kinds gives two rows.
            foreach (var (name, code) in new[] { ("Percepcion", "P"), ("Deduccion", "D"), ("OtroPago", "O") })
                foreach (var e in Elements(complemento, name))
                    AddUnique(Book("eProductTrabajador", "Clave,CodigoProducto", "Clave", "Descripcion", "Medida", "ValorUnitario", "CodigoProducto"),
                        e.GetAttribute("Clave"), e.GetAttribute("Concepto"), "Servicio", 0m, code);
        }
    }
}
