using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Xml;
using LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
{
    /// <summary>
    /// The payroll receipts that AuditaNET downloads from the SAT: the book gMaestraSAT, with the columns of gMaestra.
    /// Those receipts are not broken down into gRecibos, so the employee number and department come from the
    /// receipt's own XML (the Receptor of its Nomina complement).
    /// </summary>
    public partial class CLS_ReciboBAL
    {
        const string BookMaestraSAT = "gMaestraSAT";

        /// <summary>The UUID and XML in gMaestraSAT of each UUID of the table given.</summary>
        public DataTable GetXMLgMaestraSAT(DataTable UUIDs)
        {
            var tabla = new CLS_MAESTRA { ConnectionString = Connection }.GetHeaderTableName(BookMaestraSAT);
            var result = new DataTable();
            foreach (DataRow r in UUIDs.Rows)
                result.Merge(Query($"SELECT UUID, XML FROM {tabla} WHERE UUID = @uuid", Connection, new SqlParameter("@uuid", r["UUID"].ToString())));
            return result;
        }

        /// <summary>Payroll receipts in gMaestraSAT of a year and month (the month's name, as the book stores it).</summary>
        public DataTable GetRecibosNominasSAT(int Anio, string Mes, bool Cancelados) =>
            RecibosSAT("M.Anio = @anio AND M.Mes = @mes", Cancelados, new SqlParameter("@anio", Anio), new SqlParameter("@mes", Mes));

        /// <summary>Payroll receipts in gMaestraSAT whose payment date falls in that year and month (1-12).</summary>
        public DataTable GetRecibosNominasSATByFechaPago(int Anio, int Mes, bool Cancelados)
        {
            var desde = new DateTime(Anio, Mes, 1);
            return RecibosSAT("M.FechaPago >= @desde AND M.FechaPago < @hasta", Cancelados, new SqlParameter("@desde", desde), new SqlParameter("@hasta", desde.AddMonths(1)));
        }

        DataTable RecibosSAT(string condicion, bool cancelados, params SqlParameter[] parameters)
        {
            var tabla = new CLS_MAESTRA { ConnectionString = Connection }.GetHeaderTableName(BookMaestraSAT);
            var sql = "SELECT M.NUM_DOC AS Id, M.UUID, M.Serie, M.Folio, M.FechaFacturacion, M.FechaTimbrado, M.FechaPago, M.RFCReceptor, " +
                      "M.RazonSocialReceptor, M.Total, M.TipoNomina, M.PeriodicidadPago, M.Cancelado, M.XML " +
                      $"FROM {tabla} M WHERE M.Origen = @origen AND {condicion}" + (cancelados ? "" : " AND M.Cancelado = 0");
            var dt = Query(sql, Connection, parameters.Concat(new[] { new SqlParameter("@origen", OrigenRecibos) }).ToArray());
            dt.Columns.Add("NumEmpleado", typeof(string));
            dt.Columns.Add("Departamento", typeof(string));
            foreach (DataRow r in dt.Rows)
            {
                var receptor = NominaReceptor(r["XML"] as string);
                if (receptor == null) continue;
                r["NumEmpleado"] = receptor.GetAttribute("NumEmpleado");
                r["Departamento"] = receptor.GetAttribute("Departamento");
            }
            dt.Columns.Remove("XML");
            return dt;
        }

        /// <summary>The Receptor of the first Nomina complement of the XML, or null when there is none or it does not parse.</summary>
        static XmlElement NominaReceptor(string xml)
        {
            if (string.IsNullOrWhiteSpace(xml)) return null;
            var doc = new XmlDocument();
            try { doc.LoadXml(xml.Trim()); } catch (XmlException) { return null; }
            var nomina = Nominas(doc.DocumentElement).FirstOrDefault();
            return Child(nomina, "Receptor");
        }
    }
}
