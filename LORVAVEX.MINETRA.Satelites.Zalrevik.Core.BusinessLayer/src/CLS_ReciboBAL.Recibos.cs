/*
 * Writes the payroll receipts of a CFDI file into the gRecibos book and reads payroll data back
 * from the database. Save and Save3_3_List load the file, take every element with local name
 * Nomina, and AddReceiptRows turns each complement into one row per movement. Each row carries the
 * voucher, payroll, issuer and receiver attributes, written through Put, which drops empty values
 * and columns the table lacks. CLS_BookDataset.Update then stores the rows. Save3_3Pagos saves
 * each Pago before its related documents, because they take its NUM_DOC. The queries resolve
 * physical table names through CLS_MAESTRA and run parameterized SQL on a new connection each
 * time.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using System.Xml;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer;
using Nomina12 = CFDLib.Entities.Complementos.Nomina12;

namespace LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
{
    /// <summary>
    /// The payroll receipts of CLS_ReciboBAL in the database: the book gRecibos holds one row for each movement of a
    /// receipt (perception, deduction, other payment, overtime, disability) with the receipt's header data, keyed by
    /// ClaveNomina (the voucher's UUID without dashes, plus the receipt's index after the first). Only the columns
    /// the book has are written.
    /// </summary>
    public partial class CLS_ReciboBAL
    {
        const string BookRecibos = "gRecibos";
        /// <summary>
        /// The Origen value that Recibos filters gMaestra on.
        /// </summary>
        const string OrigenRecibos = "Recibos de Nómina";

        string Connection => string.IsNullOrEmpty(ConnectionString) ? PROCNASA.GLOBAL.CONFIG.SystemConnectionString : ConnectionString;

        /// <summary>
        /// Example: uuid "AB-12" with index 0 gives "AB12", and with index 2 gives "AB122". A null
        /// uuid gives just the index, or an empty string for index 0.
        /// </summary>
        static string Clave(string uuid, int index) => (uuid ?? "").Replace("-", "") + (index > 0 ? index.ToString() : "");

        /// <summary>
        /// Null values, empty strings and columns the table lacks are skipped, so an attribute with
        /// no matching column is dropped without error.
        /// </summary>
        static void Put(DataRow row, string column, object value)
        {
            if (value == null || !row.Table.Columns.Contains(column) || value is string s && s == "") return;
            var col = row.Table.Columns[column];
            // String columns take the text as is, and values already of the column's type, like an
            // int OperacionId, are stored directly. Others are converted with the invariant
            // culture, so "1500.50" fills a decimal column, while text that cannot convert throws.
            row[col] = col.DataType == typeof(string) || value.GetType() == col.DataType ? value : Convert.ChangeType(value, col.DataType, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Each attribute goes to the column of its local name, with ü and ñ replaced, so
        /// Antigüedad fills Antiguedad and Año fills Anio. xmlns declarations are skipped.
        /// </summary>
        static void PutAttributes(DataRow row, XmlElement e, string prefix = "")
        {
            if (e == null) return;
            foreach (XmlAttribute a in e.Attributes)
                if (!a.Name.StartsWith("xmlns")) Put(row, prefix + a.LocalName.Replace("ü", "u").Replace("ñ", "ni"), a.Value);
        }

        /// <summary>
        /// Looks only at direct children and returns the first with that local name; a null element
        /// gives null.
        /// </summary>
        static XmlElement Child(XmlElement e, string localName) => e?.ChildNodes.OfType<XmlElement>().FirstOrDefault(c => c.LocalName == localName);
        /// <summary>
        /// Unlike Child, this searches every depth below the element.
        /// </summary>
        static IEnumerable<XmlElement> Descendants(XmlElement e, string localName) => e.GetElementsByTagName("*").Cast<XmlElement>().Where(c => c.LocalName == localName);

        /// <summary>The rows of one payroll complement (Nomina element of the voucher) in the book's table.</summary>
        void AddReceiptRows(DataTable table, XmlElement comprobante, XmlElement nomina, string claveNomina)
        {
            // Movements are collected in the order perceptions, deductions, other payments,
            // disabilities, and each becomes one row.
            var movements = new List<(string tipo, XmlElement e)>();
            foreach (var p in Descendants(nomina, "Percepcion")) movements.Add(("P", p));
            foreach (var d in Descendants(nomina, "Deduccion")) movements.Add(("D", d));
            foreach (var o in Descendants(nomina, "OtroPago")) movements.Add(("O", o));
            foreach (var i in Descendants(nomina, "Incapacidad")) movements.Add(("I", i));
            // A complement with no movements still gets one row so its header data is stored. Its
            // empty type is skipped by Put, so TipoMovimiento stays unset.
            if (movements.Count == 0) movements.Add(("", null));
            foreach (var (tipo, e) in movements)
            {
                var row = table.NewRow();
                // Later PutAttributes calls overwrite columns filled earlier, so order decides the
                // winner. The Nomina's Version, for example, replaces the voucher's in a Version
                // column.
                PutAttributes(row, comprobante);
                PutAttributes(row, nomina);
                PutAttributes(row, Child(nomina, "Emisor"));
                // Written separately because the Receptor attributes, copied next, can overwrite
                // the Curp column the Emisor filled.
                Put(row, "EmisorCurp", Child(nomina, "Emisor")?.GetAttribute("Curp"));
                PutAttributes(row, Child(nomina, "Receptor"));
                var receptor = Child(comprobante, "Receptor");
                // GetAttribute returns an empty string when the attribute is absent, so the
                // capitalized Rfc is tried first and the lower-case rfc used otherwise; Nombre
                // works the same way.
                Put(row, "RFC", receptor?.GetAttribute("Rfc") is string rfc && rfc != "" ? rfc : receptor?.GetAttribute("rfc"));
                Put(row, "RazonSocial", receptor?.GetAttribute("Nombre") is string nombre && nombre != "" ? nombre : receptor?.GetAttribute("nombre"));
                Put(row, "ClaveNomina", claveNomina);
                Put(row, "TipoMovimiento", tipo);
                switch (tipo)
                {
                    case "P":
                        PutAttributes(row, e);
                        Put(row, "TipoPercepcion_Deduccion", e.GetAttribute("TipoPercepcion"));
                        // Each HorasExtra overwrites the same four columns, so with several under
                        // one perception the row keeps the last one's values.
                        foreach (var h in Descendants(e, "HorasExtra"))
                        {
                            Put(row, "TipoHorasExtra", h.GetAttribute("TipoHoras"));
                            Put(row, "DiasHorasExtra", h.GetAttribute("Dias"));
                            Put(row, "HorasExtra", h.GetAttribute("HorasExtra"));
                            Put(row, "ImportePagadoHorasExtra", h.GetAttribute("ImportePagado"));
                        }
                        break;
                    case "D":
                        PutAttributes(row, e);
                        Put(row, "TipoPercepcion_Deduccion", e.GetAttribute("TipoDeduccion"));
                        // Importe also reaches the Importe column through PutAttributes; this
                        // keeps a copy under its own name.
                        Put(row, "DeduccionImporte", e.GetAttribute("Importe"));
                        break;
                    case "O":
                        // Other payments skip PutAttributes, so their attributes go only to the
                        // OtroPago columns and leave the shared ones as the header set them.
                        Put(row, "TipoOtroPago", e.GetAttribute("TipoOtroPago"));
                        Put(row, "OtroPagoClave", e.GetAttribute("Clave"));
                        Put(row, "OtroPagoConcepto", e.GetAttribute("Concepto"));
                        Put(row, "OtroPagoImporte", e.GetAttribute("Importe"));
                        Put(row, "OtroPagoSubsidioCausado", Child(e, "SubsidioAlEmpleo")?.GetAttribute("SubsidioCausado"));
                        break;
                    case "I":
                        PutAttributes(row, e);
                        Put(row, "DescuentoIncapacidad", e.GetAttribute("Descuento"));
                        break;
                }
                table.Rows.Add(row);
            }
        }

        static XmlElement LoadComprobante(string xmlPath)
        {
            var doc = new XmlDocument();
            doc.Load(xmlPath);
            return doc.DocumentElement;
        }

        /// <summary>
        /// Every Nomina element at any depth, in document order, whatever its prefix or version.
        /// </summary>
        static List<XmlElement> Nominas(XmlElement comprobante) => Descendants(comprobante, "Nomina").ToList();

        /// <summary>One gRecibos data set for each Nomina 1.2 complement of the file (ClaveNomina: the UUID without dashes).</summary>
        public List<CLS_BookDataset> GetNomina12BookDataSet_List(string xmlPath, object Comprobante, string uuid)
        {
            var comprobante = LoadComprobante(xmlPath);
            var result = new List<CLS_BookDataset>();
            foreach (var nomina in Nominas(comprobante))
            {
                // The condition 1 > 2 matches no stored row, so the book starts empty and only the
                // new rows are added.
                var book = new CLS_BookDataset(BookRecibos, "1 > 2", null, Connection);
                // Index 0 is passed for every complement, so all books in the list carry the same
                // key.
                AddReceiptRows(book.HeaderTable, comprobante, nomina, Clave(uuid, 0));
                result.Add(book);
            }
            return result;
        }

        /// <summary>The gRecibos data set of a Nomina 1.1 file (every Nomina complement in it).</summary>
        public CLS_BookDataset GetNominaBookDataSet(string xmlPath, object Comprobante, string uuid)
        {
            var comprobante = LoadComprobante(xmlPath);
            var book = new CLS_BookDataset(BookRecibos, "1 > 2", null, Connection);
            // All complements go into one table under the same key.
            foreach (var nomina in Nominas(comprobante)) AddReceiptRows(book.HeaderTable, comprobante, nomina, Clave(uuid, 0));
            return book;
        }

        /// <summary>
        /// Saves the receipts of a payroll file into gRecibos and gives back the ClaveNomina of the first; Version
        /// comes back holding the payroll complement's version (1.1 or 1.2).
        /// </summary>
        public string Save(string xmlPath, object Comprobante, ref string Version, string uuid)
        {
            var comprobante = LoadComprobante(xmlPath);
            var nominas = Nominas(comprobante);
            if (nominas.Count == 0) throw new Exception("El archivo no tiene informacion relacionada con el complemento Nomina.");
            // The first complement's version decides the keys for all of them. A missing attribute
            // yields an empty string.
            Version = nominas[0].GetAttribute("Version");
            var book = new CLS_BookDataset(BookRecibos, "1 > 2", null, Connection);
            for (int i = 0; i < nominas.Count; i++)
                AddReceiptRows(book.HeaderTable, comprobante, nominas[i], Version == "1.2" ? Clave(uuid, i) : Clave(uuid, 0));
            book.Update();
            // Always the index-0 key, which is the first receipt's key whatever the version.
            return Clave(uuid, 0);
        }

        /// <summary>
        /// Saves each Nomina 1.2 receipt of a CFDI 3.3 into gRecibos under its own ClaveNomina, added to NominasUUID
        /// in the receipts' order; Mensaje comes back holding the complement's version, as in Save.
        /// </summary>
        public bool Save3_3_List(string xmlPath, List<Nomina12.NominaEntity> Nominas12, object Comprobante, List<string> NominasUUID, ref string Mensaje, string uuid)
        {
            var comprobante = LoadComprobante(xmlPath);
            // Complements of other versions are left out, and the key index counts only the 1.2
            // ones kept.
            var nominas = Nominas(comprobante).Where(n => n.GetAttribute("Version") == "1.2").ToList();
            Mensaje = nominas.Count > 0 ? "1.2" : "";
            var book = new CLS_BookDataset(BookRecibos, "1 > 2", null, Connection);
            for (int i = 0; i < nominas.Count; i++)
            {
                var clave = Clave(uuid, i);
                AddReceiptRows(book.HeaderTable, comprobante, nominas[i], clave);
                // NominasUUID must not be null; the keys are added in the same order the receipts
                // are written.
                NominasUUID.Add(clave);
            }
            // Nothing reaches the database until this Update, so a conversion error in Put leaves
            // no rows saved.
            book.Update();
            return true;
        }

        /// <summary>Links the receipt rows of ClaveNomina to the voucher header (book gComprobante) of that UUID.</summary>
        public void ActualizarComprobanteIdXUUID(string ClaveNomina, string uuid)
        {
            var maestra = new CLS_MAESTRA { ConnectionString = Connection };
            var recibos = maestra.GetHeaderTableName(BookRecibos);
            var encabezados = maestra.GetHeaderTableName("gComprobante");
            // MAX picks the highest NUM_DOC when several headers share the UUID; with no match the
            // subquery gives NULL, so ComprobanteId is cleared.
            Execute($"UPDATE {recibos} SET ComprobanteId = (SELECT MAX(NUM_DOC) FROM {encabezados} WHERE UUID = @uuid) WHERE ClaveNomina = @clave",
                Connection, new SqlParameter("@uuid", uuid), new SqlParameter("@clave", ClaveNomina));
        }

        /// <summary>
        /// Saves the payments complement (Pago and its DoctoRelacionado) of the file for the voucher IdOperacion into
        /// the books ComplementosPagosPago and ComplementosPagosDoctoRelacionado; Reemplazar first takes out the
        /// payments that voucher already has.
        /// </summary>
        public void Save3_3Pagos(string xmlPath, int IdOperacion, string connectionString, bool Reemplazar)
        {
            var cs = string.IsNullOrEmpty(connectionString) ? Connection : connectionString;
            var comprobante = LoadComprobante(xmlPath);
            // With Reemplazar, the book loads the voucher's existing payments so they can be
            // removed; otherwise the condition 1 > 2 starts it empty.
            var pagosBook = new CLS_BookDataset("ComplementosPagosPago", Reemplazar ? "OperacionId = " + IdOperacion : "1 > 2", null, cs);
            if (Reemplazar)
            {
                var documentos = new CLS_MAESTRA { ConnectionString = cs }.GetHeaderTableName("ComplementosPagosDoctoRelacionado");
                foreach (DataRow old in pagosBook.HeaderTable.Rows)
                    Execute($"DELETE FROM {documentos} WHERE OperacionId = @id", cs, new SqlParameter("@id", old["NUM_DOC"]));
                // The rows are copied to a list first so marking them deleted does not disturb the
                // enumeration.
                foreach (DataRow old in pagosBook.HeaderTable.Rows.Cast<DataRow>().ToList()) old.Delete();
                pagosBook.Update();
            }
            foreach (var pago in Descendants(comprobante, "Pago"))
            {
                var row = pagosBook.HeaderTable.NewRow();
                PutAttributes(row, pago);
                // Version comes from the Pago's parent element, the payments complement.
                Put(row, "Version", ((XmlElement)pago.ParentNode).GetAttribute("Version"));
                Put(row, "OperacionId", IdOperacion);
                pagosBook.HeaderTable.Rows.Add(row);
                // Saved before its documents are built, because each document row takes this row's
                // NUM_DOC as its OperacionId.
                pagosBook.Update();
                // A fresh book per payment keeps each Update to the documents of that one payment.
                var docsBook = new CLS_BookDataset("ComplementosPagosDoctoRelacionado", "1 > 2", null, cs);
                foreach (var docto in Descendants(pago, "DoctoRelacionado"))
                {
                    var d = docsBook.HeaderTable.NewRow();
                    PutAttributes(d, docto);
                    Put(d, "OperacionId", row["NUM_DOC"]);
                    docsBook.HeaderTable.Rows.Add(d);
                }
                docsBook.Update();
            }
        }

        /// <summary>The UUID and XML in gMaestra of each UUID of the table given.</summary>
        public DataTable GetXMLgMaestra(DataTable UUIDs)
        {
            var tabla = new CLS_MAESTRA { ConnectionString = Connection }.GetHeaderTableName("gMaestra");
            var result = new DataTable();
            // One query per UUID, merged into a single table; an input table with no rows gives an
            // empty table with no columns.
            foreach (DataRow r in UUIDs.Rows)
                result.Merge(Query($"SELECT UUID, XML FROM {tabla} WHERE UUID = @uuid", Connection, new SqlParameter("@uuid", r["UUID"].ToString())));
            return result;
        }

        /// <summary>Payroll receipts in gMaestra of a year and month (the month's name, as gMaestra stores it).</summary>
        public DataTable GetRecibosNominas(int Anio, string Mes, bool Cancelados) =>
            Recibos("M.Anio = @anio AND M.Mes = @mes", Cancelados, new SqlParameter("@anio", Anio), new SqlParameter("@mes", Mes));

        /// <summary>Payroll receipts in gMaestra whose payment date falls in that year and month (1-12).</summary>
        public DataTable GetRecibosNominasByFechaPago(int Anio, int Mes, bool Cancelados)
        {
            // Mes 12 gives a range that ends on the first of January of the next year through
            // AddMonths. A month outside 1-12 throws in the DateTime constructor.
            var desde = new DateTime(Anio, Mes, 1);
            return Recibos("M.FechaPago >= @desde AND M.FechaPago < @hasta", Cancelados, new SqlParameter("@desde", desde), new SqlParameter("@hasta", desde.AddMonths(1)));
        }

        /// <summary>
        /// The subqueries take MAX over a receipt's movement rows, so each voucher gives one
        /// NumEmpleado and one Departamento. Unless cancelados is set, rows with Cancelado other
        /// than 0 are left out.
        /// </summary>
        DataTable Recibos(string condicion, bool cancelados, params SqlParameter[] parameters)
        {
            var maestra = new CLS_MAESTRA { ConnectionString = Connection };
            var tabla = maestra.GetHeaderTableName("gMaestra");
            var recibos = maestra.GetHeaderTableName(BookRecibos);
            var sql = "SELECT M.NUM_DOC AS Id, M.UUID, M.Serie, M.Folio, M.FechaFacturacion, M.FechaTimbrado, M.FechaPago, M.RFCReceptor, " +
                      "M.RazonSocialReceptor, M.Total, M.TipoNomina, M.PeriodicidadPago, M.Cancelado, " +
                      $"(SELECT MAX(R.NumEmpleado) FROM {recibos} R WHERE R.ClaveNomina = M.ClaveNomina) AS NumEmpleado, " +
                      $"(SELECT MAX(R.Departamento) FROM {recibos} R WHERE R.ClaveNomina = M.ClaveNomina) AS Departamento " +
                      $"FROM {tabla} M WHERE M.Origen = @origen AND {condicion}" + (cancelados ? "" : " AND M.Cancelado = 0");
            // The @origen parameter is added after the caller's, which supply the names used in
            // condicion.
            return Query(sql, Connection, parameters.Concat(new[] { new SqlParameter("@origen", OrigenRecibos) }).ToArray());
        }

        /// <summary>
        /// SqlDataAdapter.Fill opens and closes the connection itself, so no Open is needed here.
        /// </summary>
        static DataTable Query(string sql, string connectionString, params SqlParameter[] parameters)
        {
            using (var cn = new SqlConnection(connectionString))
            using (var cmd = new SqlCommand(sql, cn))
            using (var da = new SqlDataAdapter(cmd))
            {
                cmd.Parameters.AddRange(parameters);
                var dt = new DataTable();
                da.Fill(dt);
                return dt;
            }
        }

        static void Execute(string sql, string connectionString, params SqlParameter[] parameters)
        {
            using (var cn = new SqlConnection(connectionString))
            using (var cmd = new SqlCommand(sql, cn))
            {
                cmd.Parameters.AddRange(parameters);
                // Unlike Query, ExecuteNonQuery needs the connection opened first; the using
                // blocks close it afterwards.
                cn.Open();
                cmd.ExecuteNonQuery();
            }
        }
    }
}
