/*
 * Builds payroll entities from the XML of a voucher or a payroll file, and copies their dates and
 * totals onto a gMaestra object. For Nomina 1.2, CreateNomina12FromElement reads the element's own
 * XML into a DataSet and wraps the same element in a ComplementoNomina, then passes both to
 * CreateNomina12Object3_3. Nomina 1.1 elements are read attribute by attribute in
 * CreateNomina11FromElement through the Att, Dec and Date helpers. The list readers reach
 * Complemento.Any late-bound and keep only its XmlElement items. The single-entity readers throw
 * the same message when no payroll element is found.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Xml;
using Nomina11 = CFDLib.Entities;
using Nomina12 = CFDLib.Entities.Complementos.Nomina12;

namespace LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
{
    /// <summary>
    /// The payroll readers of CLS_ReciboBAL that the Visual Basic parts call: one entity per payroll complement of a
    /// voucher (Nomina 1.2 through CreateNomina12Object3_3, Nomina 1.1 read from its element's attributes).
    /// </summary>
    public partial class CLS_ReciboBAL
    {
        /// <summary>
        /// Read by Connection in the receipts code; when null or empty, the system connection
        /// string is used instead.
        /// </summary>
        public string ConnectionString { get; set; }

        /// <summary>The voucher's Complemento.Any, handed to CreateNomina12Object3_3 one payroll complement at a time.</summary>
        public class ComplementoNomina
        {
            public Complemento Complemento { get; } = new Complemento();
        }

        public class Complemento
        {
            /// <summary>
            /// Created empty with no setter, so callers add elements to this list rather than
            /// replace it.
            /// </summary>
            public List<XmlElement> Any { get; } = new List<XmlElement>();
        }

        /// <summary>
        /// A null or non-enumerable value yields nothing, so a voucher without a Complemento gives
        /// an empty result. Items that are not XmlElement, such as text nodes, are skipped.
        /// </summary>
        static IEnumerable<XmlElement> Elements(object any)
        {
            if (any is IEnumerable list)
                foreach (var o in list)
                    if (o is XmlElement e) yield return e;
        }

        /// <summary>One Nomina 1.2 entity for each nomina12:Nomina element of the voucher's complement.</summary>
        public List<Nomina12.NominaEntity> CreateNomina12Object3_3_List(DataSet Ds, object Comprobante)
        {
            var result = new List<Nomina12.NominaEntity>();
            // The voucher is reached through dynamic, so any type with a Complemento member works;
            // ?. turns a null Complemento into no entries, while a type with no such member throws
            // at run time.
            object any = ((dynamic)Comprobante).Complemento?.Any;
            // Matching is on the qualified name, so only elements written with the nomina12 prefix
            // are taken.
            foreach (var element in Elements(any))
                if (element.Name == "nomina12:Nomina")
                    result.Add(CreateNomina12FromElement(element));
            return result;
        }

        /// <summary>The Nomina 1.2 entity (Emisor, Receptor, Percepciones …) of the first nomina12:Nomina in Any.</summary>
        public Nomina12.NominaEntity CreateReceptorNominaObject(object Any)
        {
            foreach (var element in Elements(Any))
                if (element.Name == "nomina12:Nomina")
                    return CreateNomina12FromElement(element);
            // Reached when Any is null, is empty, or holds no nomina12:Nomina element.
            throw new Exception("El archivo no tiene informacion relacionada con el complemento Nomina.");
        }

        Nomina12.NominaEntity CreateNomina12FromElement(XmlElement element)
        {
            var ds = new DataSet();
            // Only the element's own XML is read, so the DataSet holds this complement and its
            // children, not the rest of the voucher.
            ds.ReadXml(new XmlTextReader(element.OuterXml, XmlNodeType.Element, null));
            // The holder carries the same element, so CreateNomina12Object3_3 gets the data set
            // and the XML of a single complement.
            var holder = new ComplementoNomina();
            holder.Complemento.Any.Add(element);
            return CreateNomina12Object3_3(ds, holder);
        }

        /// <summary>The Nomina 1.1 entity of the payroll file at XmlPath (its first Nomina element).</summary>
        public Nomina11.NominaEntity GetNominaObject(string XmlPath)
        {
            var doc = new XmlDocument();
            doc.Load(XmlPath);
            // The "*" search walks every element in document order, so the first with local name
            // Nomina is used, whatever its prefix or version.
            foreach (XmlElement e in doc.GetElementsByTagName("*"))
                if (e.LocalName == "Nomina") return CreateNomina11FromElement(e);
            throw new Exception("El archivo no tiene informacion relacionada con el complemento Nomina.");
        }

        /// <summary>
        /// Gives the same result as GetNominaObject; the file is read with the Nomina 1.1 reader.
        /// </summary>
        public Nomina11.NominaEntity CreateNominaObject3_3(string XmlPath) => GetNominaObject(XmlPath);

        /// <summary>One Nomina 1.1 entity for each Nomina element of the voucher's complement.</summary>
        public List<Nomina11.NominaEntity> CreateNominaObject_List(string XmlPath, object Comprobante)
        {
            var result = new List<Nomina11.NominaEntity>();
            object any = ((dynamic)Comprobante).Complemento?.Any;
            // Matching is by local name, so Nomina elements of any prefix, 1.2 ones included, go
            // through the 1.1 attribute reader.
            foreach (var element in Elements(any))
                if (element.LocalName == "Nomina") result.Add(CreateNomina11FromElement(element));
            return result;
        }

        /// <summary>
        /// Fills the payroll fields of a gMaestra entity (CLS_gMaestraInfo of Core, reached late-bound because Core
        /// references this assembly) from one Nomina 1.2 receipt: type, periodicity and payment date, and as amounts
        /// the perceptions plus other payments (subtotal), the deductions (discount) and their difference (total).
        /// </summary>
        public bool FillgMaestraObjectWithRecibo12_3_3_List(object gMaestraInfo, Nomina12.NominaEntity nomina)
        {
            dynamic g = gMaestraInfo;
            // Example: perceptions 10000 and other payments 500 with deductions 1800 give Subtotal
            // 10500, Descuento 1800 and Total 8700.
            decimal subtotal = nomina.TotalPercepciones + nomina.TotalOtrosPagos;
            // A null TipoNomina is written as an empty string. A missing PeriodicidadPago instead
            // leaves the gMaestra value as it was.
            g.TipoNomina = nomina.TipoNomina ?? "";
            if (nomina.Receptor?.PeriodicidadPago != null) g.PeriodicidadPago = nomina.Receptor.PeriodicidadPago;
            g.FechaPago = nomina.FechaPago;
            // The gMaestra amounts are doubles, so the decimal sums are converted only at
            // assignment.
            g.Subtotal = (double)subtotal;
            g.Descuento = (double)nomina.TotalDeducciones;
            g.Total = (double)(subtotal - nomina.TotalDeducciones);
            return true;
        }

        /// <summary>The gMaestra payroll fields from the first Nomina 1.2 complement of the file.</summary>
        public bool FillgMaestraObjectWithRecibo12(object gMaestraInfo, string XmlPath)
        {
            var doc = new XmlDocument();
            doc.Load(XmlPath);
            // The loop returns on the first match, so a file with several 1.2 complements fills
            // gMaestra from the first one only.
            foreach (XmlElement e in doc.GetElementsByTagName("nomina12:Nomina"))
                return FillgMaestraObjectWithRecibo12_3_3_List(gMaestraInfo, CreateNomina12FromElement(e));
            throw new Exception("El archivo no tiene informacion relacionada con el complemento Nomina.");
        }

        /// <summary>The gMaestra payroll fields from the file's Nomina 1.1 complement (taxed plus exempt amounts).</summary>
        public bool FillgMaestraObjectWithRecibo(object gMaestraInfo, string XmlPath)
        {
            var nomina = GetNominaObject(XmlPath);
            dynamic g = gMaestraInfo;
            // A missing Percepciones block counts as zero. Example: TotalGravado 3000 and
            // TotalExento 500 give 3500.
            decimal percepciones = nomina.PercepcionesEntity == null ? 0m : nomina.PercepcionesEntity.TotalGravado + nomina.PercepcionesEntity.TotalExento;
            decimal deducciones = nomina.DeduccionesEntity == null ? 0m : nomina.DeduccionesEntity.TotalGravado + nomina.DeduccionesEntity.TotalExento;
            // TipoNomina is not set on this path; only the periodicity, the date and the three
            // amounts are written.
            if (nomina.PeriodicidadPago != null) g.PeriodicidadPago = nomina.PeriodicidadPago;
            g.FechaPago = nomina.FechaPago;
            g.Subtotal = (double)percepciones;
            g.Descuento = (double)deducciones;
            g.Total = (double)(percepciones - deducciones);
            return true;
        }

        /// <summary>
        /// Returns null for an absent attribute, which Dec and Date then turn into their defaults.
        /// </summary>
        static string Att(XmlElement e, string name) => e.HasAttribute(name) ? e.GetAttribute(name) : null;
        /// <summary>
        /// Absent or unparsable values become 0. The invariant culture makes a dot the decimal
        /// separator, so "1500.50" reads as 1500.50.
        /// </summary>
        static decimal Dec(XmlElement e, string name) => decimal.TryParse(Att(e, name), NumberStyles.Any, CultureInfo.InvariantCulture, out var d) ? d : 0m;
        /// <summary>
        /// Absent or unparsable dates become DateTime.MinValue rather than throwing.
        /// </summary>
        static DateTime Date(XmlElement e, string name) => DateTime.TryParse(Att(e, name), CultureInfo.InvariantCulture, DateTimeStyles.None, out var d) ? d : DateTime.MinValue;

        /// <summary>
        /// Searches all descendants, not just direct children, so elements of that name nested at
        /// any depth also match.
        /// </summary>
        static IEnumerable<XmlElement> Children(XmlElement e, string localName)
        {
            foreach (XmlElement c in e.GetElementsByTagName("*"))
                if (c.LocalName == localName) yield return c;
        }

        static Nomina11.NominaEntity CreateNomina11FromElement(XmlElement e)
        {
            var n = new Nomina11.NominaEntity
            {
                NumEmpleado = Att(e, "NumEmpleado"),
                PeriodicidadPago = Att(e, "PeriodicidadPago"),
                FechaPago = Date(e, "FechaPago"),
                FechaInicialPago = Date(e, "FechaInicialPago"),
                FechaFinalPago = Date(e, "FechaFinalPago"),
            };
            // The break keeps only the first Percepciones block; the entity stays null when there
            // is none.
            foreach (var p in Children(e, "Percepciones"))
            {
                n.PercepcionesEntity = new Nomina11.PercepcionesEntity { TotalGravado = Dec(p, "TotalGravado"), TotalExento = Dec(p, "TotalExento"), PersepcionEntity = new List<Nomina11.PercepcionEntity>() };
                foreach (var c in Children(p, "Percepcion"))
                    n.PercepcionesEntity.PersepcionEntity.Add(new Nomina11.PercepcionEntity { TipoPercepcion = Att(c, "TipoPercepcion"), Clave = Att(c, "Clave"), Concepto = Att(c, "Concepto"), ImporteGravado = Dec(c, "ImporteGravado"), ImporteExento = Dec(c, "ImporteExento") });
                break;
            }
            foreach (var d in Children(e, "Deducciones"))
            {
                n.DeduccionesEntity = new Nomina11.DeduccionesEntity { TotalGravado = Dec(d, "TotalGravado"), TotalExento = Dec(d, "TotalExento"), DeduccionEntity = new List<Nomina11.DeduccionEntity>() };
                foreach (var c in Children(d, "Deduccion"))
                    n.DeduccionesEntity.DeduccionEntity.Add(new Nomina11.DeduccionEntity { TipoDeduccion = Att(c, "TipoDeduccion"), Clave = Att(c, "Clave"), Concepto = Att(c, "Concepto"), ImporteGravado = Dec(c, "ImporteGravado"), ImporteExento = Dec(c, "ImporteExento") });
                break;
            }
            n.IncapacidadEntity = new List<Nomina11.IncapacidadEntity>();
            // Unlike Percepciones and Deducciones, the Incapacidad and HorasExtra lists are always
            // created, empty when no such elements exist.
            foreach (var c in Children(e, "Incapacidad"))
                n.IncapacidadEntity.Add(new Nomina11.IncapacidadEntity { DiasIncapacidad = Dec(c, "DiasIncapacidad"), TipoIncapacidad = Att(c, "TipoIncapacidad"), Descuento = Dec(c, "Descuento") });
            n.HorasExtraEntity = new List<Nomina11.HoraExtraEntity>();
            foreach (var c in Children(e, "HorasExtra"))
                n.HorasExtraEntity.Add(new Nomina11.HoraExtraEntity { Dias = (int)Dec(c, "Dias"), TipoHoras = Att(c, "TipoHoras"), HorasExtra = (int)Dec(c, "HorasExtra"), ImportePagado = Dec(c, "ImportePagado") });
            return n;
        }
    }
}
