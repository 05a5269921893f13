/*
 * Builds a NominaEntity for a payroll complement from two sources: a DataSet whose tables are
 * named after the complement's XML elements, and a comprobante object, reached through dynamic,
 * whose Complemento.Any list holds XML elements. CreateNomina12Object3_3 first reads the Nomina,
 * Deducciones, Deduccion, Incapacidad and OtroPago tables, and calls ChildRowsOf to find the
 * SubsidioAlEmpleo and CompensacionSaldosAFavor rows that go with each OtroPago row. It then walks
 * the XML elements: Emisor and Receptor are each reparsed into their own DataSet, and Percepciones
 * is read attribute by attribute from the XML nodes. One NominaEntity is filled step by step and
 * returned, and every failure leaves the method as a rewrapped Exception.
 */
using CFDLib.Entities.Complementos.Nomina12;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Xml;

namespace LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
{
    public partial class CLS_ReciboBAL
    {
        /// <summary>
        /// Builds a NominaEntity from the complement's tables in Ds for totals, deductions,
        /// disabilities and other payments, then from the complement elements of Comprobante for
        /// Emisor, Receptor and Percepciones. Only the first row of the Nomina table is read. Any
        /// failure is rethrown as a plain Exception whose message carries the original message and
        /// stack trace.
        /// </summary>
        public NominaEntity CreateNomina12Object3_3(DataSet Ds, object Comprobante)
        {
            // The two deliberate throws inside this block are also caught below, so the caller
            // receives their text followed by a line break and the stack trace, not the bare
            // message.
            try
            {
                // Nomina12 is the instance that gets returned. The XML part further down writes to
                // it directly, while the data-set part writes through the local nomina.
                NominaEntity Nomina12 = new NominaEntity();
                #region nomina:Nomina
                // A null Ds, a missing Nomina table, or an empty Nomina table all end in the
                // exception at the else branch, not in a partly filled object.
                if (Ds != null && Ds.Tables.Contains("Nomina") && Ds.Tables["Nomina"].Rows.Count > 0)
                {
                    NominaEntity nomina = Nomina12;
                    #region attributes
                    // Each property is set only when its column exists, so a data set without a
                    // column leaves that property at its default instead of throwing.
                    if (Ds.Tables["Nomina"].Columns.Contains("Version"))
                        nomina.Version = Conversions.ToString(Ds.Tables["Nomina"].Rows[0]["Version"]);
                    if (Ds.Tables["Nomina"].Columns.Contains("TipoNomina"))
                        nomina.TipoNomina = Conversions.ToString(Ds.Tables["Nomina"].Rows[0]["TipoNomina"]);
                    // The DBNull check swaps an empty cell for the integer 0 before conversion. An
                    // empty TotalPercepciones becomes 0m, and a cell holding the text 1500.50
                    // becomes 1500.50m under a culture whose decimal separator is a period.
                    if (Ds.Tables["Nomina"].Columns.Contains("TotalPercepciones"))
                        nomina.TotalPercepciones = Conversions.ToDecimal(!Information.IsDBNull(Ds.Tables["Nomina"].Rows[0]["TotalPercepciones"]) ? Ds.Tables["Nomina"].Rows[0]["TotalPercepciones"] : 0);
                    if (Ds.Tables["Nomina"].Columns.Contains("TotalDeducciones"))
                        nomina.TotalDeducciones = Conversions.ToDecimal(!Information.IsDBNull(Ds.Tables["Nomina"].Rows[0]["TotalDeducciones"]) ? Ds.Tables["Nomina"].Rows[0]["TotalDeducciones"] : 0);
                    if (Ds.Tables["Nomina"].Columns.Contains("TotalOtrosPagos"))
                        nomina.TotalOtrosPagos = Conversions.ToDecimal(!Information.IsDBNull(Ds.Tables["Nomina"].Rows[0]["TotalOtrosPagos"]) ? Ds.Tables["Nomina"].Rows[0]["TotalOtrosPagos"] : 0);
                    // Unlike the three totals above, NumDiasPagados has no DBNull check, so an
                    // empty cell makes Conversions.ToDecimal throw and the whole read ends in the
                    // catch.
                    if (Ds.Tables["Nomina"].Columns.Contains("NumDiasPagados"))
                        nomina.NumDiasPagados = Conversions.ToDecimal(Ds.Tables["Nomina"].Rows[0]["NumDiasPagados"]);
                    // The three dates are parsed by Conversions.ToDate without a DBNull check. An
                    // empty cell or text that does not parse as a date throws and is wrapped by
                    // the catch.
                    if (Ds.Tables["Nomina"].Columns.Contains("FechaInicialPago"))
                        nomina.FechaInicialPago = Conversions.ToDate(Ds.Tables["Nomina"].Rows[0]["FechaInicialPago"]);
                    if (Ds.Tables["Nomina"].Columns.Contains("FechaFinalPago"))
                        nomina.FechaFinalPago = Conversions.ToDate(Ds.Tables["Nomina"].Rows[0]["FechaFinalPago"]);
                    if (Ds.Tables["Nomina"].Columns.Contains("FechaPago"))
                        nomina.FechaPago = Conversions.ToDate(Ds.Tables["Nomina"].Rows[0]["FechaPago"]);
                    #endregion
                    #region nomina:Deducciones
                    // The Deducciones block is entered only when its table has rows. Once entered,
                    // a missing or empty Deduccion table aborts the whole read with the exception
                    // below.
                    if (Ds.Tables.Contains("Deducciones") && Ds.Tables["Deducciones"].Rows.Count > 0)
                    {
                        // Deducciones is created before the Deduccion table is checked. If that
                        // check fails, the exception discards the whole object, so a Deducciones
                        // without items is never returned.
                        nomina.Deducciones = new DeduccionesEntity();
                        // Only the first Deducciones row supplies the totals.
                        if (Ds.Tables["Deducciones"].Columns.Contains("TotalImpuestosRetenidos"))
                            nomina.Deducciones.TotalImpuestosRetenidos = Conversions.ToDecimal(Ds.Tables["Deducciones"].Rows[0]["TotalImpuestosRetenidos"]);
                        // Like TotalImpuestosRetenidos, this total is converted without a DBNull
                        // check, so an empty cell throws.
                        if (Ds.Tables["Deducciones"].Columns.Contains("TotalOtrasDeducciones"))
                            nomina.Deducciones.TotalOtrasDeducciones = Conversions.ToDecimal(Ds.Tables["Deducciones"].Rows[0]["TotalOtrasDeducciones"]);
                        #region nomina:Deduccion
                        // Every row of the Deduccion table is read, no matter which Deducciones
                        // row it sits under, and the Deducciones totals come only from the first
                        // Deducciones row.
                        if (Ds.Tables.Contains("Deduccion") && Ds.Tables["Deduccion"].Rows.Count > 0)
                        {
                            // The list is created only once rows are known to exist, so it is
                            // never left empty on this path.
                            nomina.Deducciones.Deducciones = new System.Collections.Generic.List<DeduccionEntity>();
                            // Items are added in the order of the table's rows.
                            foreach (DataRow r in Ds.Tables["Deduccion"].Rows)
                            {
                                DeduccionEntity deduccion = new DeduccionEntity();
                                // The column checks run again for each row but give the same
                                // answer every time, because all rows share the table's columns.
                                if (Ds.Tables["Deduccion"].Columns.Contains("Clave"))
                                    deduccion.Clave = Conversions.ToString(r["Clave"]);
                                if (Ds.Tables["Deduccion"].Columns.Contains("Concepto"))
                                    deduccion.Concepto = Conversions.ToString(r["Concepto"]);
                                // Importe is converted without a DBNull check, so a deduction with
                                // an empty amount throws and stops the whole read.
                                if (Ds.Tables["Deduccion"].Columns.Contains("Importe"))
                                    deduccion.Importe = Conversions.ToDecimal(r["Importe"]);
                                if (Ds.Tables["Deduccion"].Columns.Contains("TipoDeduccion"))
                                    deduccion.TipoDeduccion = Conversions.ToString(r["TipoDeduccion"]);
                                // Each deduction is added even when some of its columns were
                                // missing, in which case those properties keep their defaults.
                                nomina.Deducciones.Deducciones.Add(deduccion);
                            }
                        }
                        else
                        {
                            // This throw is caught by the catch at the end of the method and
                            // rethrown with the stack trace appended, so the caller never receives
                            // a partial object.
                            throw new System.Exception("Este archivo no tiene nodo deduccion.");
                        }
                        #endregion
                    }
                    #endregion
                    #region nomina:Incapacidades
                    // Both the wrapper table and the item table must exist. The wrapper's own
                    // columns are never read.
                    if (Ds.Tables.Contains("Incapacidades") && Ds.Tables.Contains("Incapacidad") && Ds.Tables["Incapacidad"].Rows.Count > 0)
                    {
                        // Incapacidades stays unset when either table is missing or Incapacidad
                        // has no rows. Unlike Deduccion, an absent table here is not an error.
                        nomina.Incapacidades = new System.Collections.Generic.List<IncapacidadEntity>();
                        foreach (DataRow r in Ds.Tables["Incapacidad"].Rows)
                        {
                            IncapacidadEntity incapacidad = new IncapacidadEntity();
                            // ImporteMonetario has no DBNull check, so an empty amount cell
                            // throws.
                            if (Ds.Tables["Incapacidad"].Columns.Contains("ImporteMonetario"))
                                incapacidad.ImporteMonetario = Conversions.ToDecimal(r["ImporteMonetario"]);
                            // Conversions.ToInteger rounds a fractional value half to even instead
                            // of rejecting it. For example, the text 2.5 becomes 2 and 3.5 becomes
                            // 4.
                            if (Ds.Tables["Incapacidad"].Columns.Contains("DiasIncapacidad"))
                                incapacidad.DiasIncapacidad = Conversions.ToInteger(r["DiasIncapacidad"]);
                            if (Ds.Tables["Incapacidad"].Columns.Contains("TipoIncapacidad"))
                                incapacidad.TipoIncapacidad = Conversions.ToString(r["TipoIncapacidad"]);
                            // One entity is added per Incapacidad row, in table order.
                            nomina.Incapacidades.Add(incapacidad);
                        }
                    }
                    #endregion
                    #region nomina:OtrosPagos
                    // As with Incapacidades, the OtrosPagos wrapper table must exist, but its own
                    // columns are never read. Only the OtroPago rows fill the list.
                    if (Ds.Tables.Contains("OtrosPagos") && Ds.Tables.Contains("OtroPago") && Ds.Tables["OtroPago"].Rows.Count > 0)
                    {
                        nomina.OtrosPagos = new System.Collections.Generic.List<OtroPagoEntity>();
                        foreach (DataRow r in Ds.Tables["OtroPago"].Rows)
                        {
                            // A new entity is made for each row, so the subsidy and compensation
                            // parts set below never carry over from one OtroPago to the next.
                            OtroPagoEntity otrosPagos = new OtroPagoEntity();
                            if (Ds.Tables["OtroPago"].Columns.Contains("TipoOtroPago"))
                                otrosPagos.TipoOtroPago = Conversions.ToString(r["TipoOtroPago"]);
                            if (Ds.Tables["OtroPago"].Columns.Contains("Clave"))
                                otrosPagos.Clave = Conversions.ToString(r["Clave"]);
                            if (Ds.Tables["OtroPago"].Columns.Contains("Concepto"))
                                otrosPagos.Concepto = Conversions.ToString(r["Concepto"]);
                            // Importe has no DBNull check, so an empty cell throws.
                            if (Ds.Tables["OtroPago"].Columns.Contains("Importe"))
                                otrosPagos.Importe = Conversions.ToDecimal(r["Importe"]);
                            // SubsidioAlEmpleo and CompensacionSaldosAFavor rows are taken from
                            // those nested under this OtroPago row when the data set holds that
                            // relation, otherwise from every row of each table. The last matching
                            // row wins, and a fresh instance is created for each OtroPago.
                            if (Ds.Tables.Contains("SubsidioAlEmpleo"))
                            {
                                // Example: with two OtroPago rows linked by a relation, where only
                                // the second has a nested SubsidioAlEmpleo, only the second entity
                                // gets SubsidioAlEmpleo set. With no relation and one
                                // SubsidioAlEmpleo row, both entities get their own copy built
                                // from that single row.
                                foreach (DataRow a in ChildRowsOf(r, "SubsidioAlEmpleo"))
                                {
                                    // The entity is built before the column check, so a
                                    // SubsidioAlEmpleo table without a SubsidioCausado column
                                    // still gives each matching OtroPago a SubsidioAlEmpleo with
                                    // default values.
                                    SubsidioAlEmpleoEntity subsidioEmpleo = new SubsidioAlEmpleoEntity();
                                    if (Ds.Tables["SubsidioAlEmpleo"].Columns.Contains("SubsidioCausado"))
                                        subsidioEmpleo.SubsidioCausado = Conversions.ToDecimal(a["SubsidioCausado"]);
                                    // When ChildRowsOf returns no rows, the property keeps
                                    // whatever OtroPagoEntity sets by default.
                                    otrosPagos.SubsidioAlEmpleo = subsidioEmpleo;
                                }
                            }
                            if (Ds.Tables.Contains("CompensacionSaldosAFavor"))
                            {
                                // The same lookup is used as for SubsidioAlEmpleo, so the relation
                                // decides whether this OtroPago gets only its own nested rows or
                                // the rows of the whole table.
                                foreach (DataRow a in ChildRowsOf(r, "CompensacionSaldosAFavor"))
                                {
                                    CompensacionSaldosAFavorEntity compensacionSaldos = new CompensacionSaldosAFavorEntity();
                                    // SaldoAFavor and RemanenteSalFav are converted with ToDecimal
                                    // and Año with ToInteger, none of them with a DBNull check, so
                                    // an empty cell in any of them throws.
                                    if (Ds.Tables["CompensacionSaldosAFavor"].Columns.Contains("SaldoAFavor"))
                                        compensacionSaldos.SaldoAFavor = Conversions.ToDecimal(a["SaldoAFavor"]);
                                    // The column name contains the letter ñ, so it has to match
                                    // the XML attribute name exactly, including that character.
                                    if (Ds.Tables["CompensacionSaldosAFavor"].Columns.Contains("Año"))
                                        compensacionSaldos.Año = Conversions.ToInteger(a["Año"]);
                                    if (Ds.Tables["CompensacionSaldosAFavor"].Columns.Contains("RemanenteSalFav"))
                                        compensacionSaldos.RemanenteSalFav = Conversions.ToDecimal(a["RemanenteSalFav"]);
                                    // Each matching row replaces the one assigned before it. With
                                    // three matching rows, only the third row's values remain.
                                    otrosPagos.CompensacionSaldosAFavor = compensacionSaldos;
                                }
                            }
                            // The OtroPago is added after both optional parts have been resolved,
                            // so the list keeps the table's row order.
                            nomina.OtrosPagos.Add(otrosPagos);
                        }
                    }
                    #endregion
                    #region complemento
                    // Comprobante is reached through dynamic, so a missing Complemento or Any
                    // member fails only at run time, and that failure is wrapped by the catch
                    // below. Any being null or empty skips the XML part, and the object holds only
                    // what the data set gave.
                    if (((dynamic)Comprobante).Complemento.Any != null && ((dynamic)Comprobante).Complemento.Any.Count > 0)
                    {
                        // Every entry in Any is cast to XmlElement by the foreach, so an entry of
                        // any other type throws an invalid cast instead of being skipped.
                        foreach (XmlElement r in ((dynamic)Comprobante).Complemento.Any)
                        {
                            #region nomina12:Nomina
                            // The match is on the literal qualified name, so the element must use
                            // the prefix nomina12. The same content under another prefix is
                            // ignored.
                            if (r.Name == "nomina12:Nomina")
                            {
                                #region Emisor
                                // GetElementsByTagName searches all descendants, not only direct
                                // children. Only the first Emisor found is read.
                                if (r.GetElementsByTagName("nomina12:Emisor").Count > 0)
                                {
                                    // Emisor is assigned before the element is parsed, so it is
                                    // not null once an Emisor element exists, even if the reparsed
                                    // DataSet has no tables. If Any holds several nomina12:Nomina
                                    // elements, each later one that has an Emisor replaces the
                                    // earlier result.
                                    Nomina12.Emisor = new EmisorEntity();
                                    // Item(0) is the first match in document order. Later Emisor
                                    // elements are ignored.
                                    XmlNode node = r.GetElementsByTagName("nomina12:Emisor").Item(0);
                                    // The Emisor element is reparsed on its own into a fresh
                                    // DataSet, so its attributes become columns of the first table
                                    // and its child elements become further tables.
                                    XmlTextReader xmlReader = new XmlTextReader(node.OuterXml, XmlNodeType.Element, null);
                                    // The local ds is separate from the Ds parameter. The two
                                    // names differ only in case, which C# treats as different
                                    // identifiers.
                                    DataSet ds = new DataSet();
                                    // ReadXml infers a schema from this fragment alone, so every
                                    // column is a string column and each value below goes through
                                    // a Conversions call.
                                    ds.ReadXml(xmlReader);

                                    DataTable dt = new DataTable();
                                    // Tables[0] is taken to be the Emisor table, which holds as
                                    // long as ReadXml creates the root element's table first.
                                    if (ds.Tables.Count > 0)
                                    {
                                        // Only this one table feeds the Emisor's plain fields.
                                        // Child elements such as EntidadSNCF become other tables
                                        // and are read separately below.
                                        dt = ds.Tables[0];
                                        // If there were more than one row, each later row would
                                        // overwrite the fields set by the one before, so the last
                                        // row wins.
                                        foreach (DataRow row in dt.Rows)
                                        {
                                            // An attribute missing from the element produces no
                                            // column, so the property is skipped rather than set
                                            // to an empty value.
                                            if (dt.Columns.Contains("RfcPatronOrigen"))
                                                Nomina12.Emisor.RfcPatronOrigen = Conversions.ToString(row["RfcPatronOrigen"]);
                                            if (dt.Columns.Contains("Curp"))
                                                Nomina12.Emisor.Curp = Conversions.ToString(row["Curp"]);
                                            if (dt.Columns.Contains("RegistroPatronal"))
                                                Nomina12.Emisor.RegistroPatronal = Conversions.ToString(row["RegistroPatronal"]);
                                        }
                                        // A placeholder entity is assigned before the loop. If the
                                        // table has no rows, that empty entity stays in place. If
                                        // it has several rows, the last one replaces the rest.
                                        if (ds.Tables.Contains("EntidadSNCF"))
                                        {
                                            // The EntidadSNCF check runs only inside the
                                            // Tables.Count check, so a fragment that produced no
                                            // tables also skips it.
                                            Nomina12.Emisor.EntidadSNCF = new EntidadSNCFEntity();
                                            foreach (DataRow entidadRow in ds.Tables["EntidadSNCF"].Rows)
                                            {
                                                // The entity is built from scratch for each row
                                                // before it replaces the placeholder.
                                                EntidadSNCFEntity entidad = new EntidadSNCFEntity();
                                                if (ds.Tables["EntidadSNCF"].Columns.Contains("OrigenRecurso"))
                                                    entidad.OrigenRecurso = Conversions.ToString(entidadRow["OrigenRecurso"]);
                                                // MontoRecursoPropio is converted without a DBNull
                                                // check. A row that lacks this attribute while
                                                // another row has it holds DBNull, and the
                                                // conversion throws.
                                                if (ds.Tables["EntidadSNCF"].Columns.Contains("MontoRecursoPropio"))
                                                    entidad.MontoRecursoPropio = Conversions.ToDecimal(entidadRow["MontoRecursoPropio"]);
                                                Nomina12.Emisor.EntidadSNCF = entidad;
                                            }
                                        }
                                    }
                                }
                                #endregion
                                #region Receptor
                                // Same approach as Emisor. Only the first Receptor element is
                                // reparsed, and Tables[0] is treated as its attribute table.
                                if (r.GetElementsByTagName("nomina12:Receptor").Count > 0)
                                {
                                    // Like Emisor, Receptor is created as soon as the element is
                                    // found, so it exists even if parsing yields no table.
                                    Nomina12.Receptor = new ReceptorEntity();
                                    // Item(0) is the first Receptor in document order. Any later
                                    // Receptor inside the same Nomina element is ignored.
                                    XmlNode node = r.GetElementsByTagName("nomina12:Receptor").Item(0);
                                    XmlTextReader xmlReader = new XmlTextReader(node.OuterXml, XmlNodeType.Element, null);
                                    DataSet ds = new DataSet();
                                    ds.ReadXml(xmlReader);

                                    DataTable dt = new DataTable();
                                    // With no tables, Receptor stays as the empty entity created
                                    // above and SubContrataciones is left unset.
                                    if (ds.Tables.Count > 0)
                                    {
                                        // Tables[0] supplies the Receptor's attributes.
                                        // SubContratacion child elements appear as a separate
                                        // table, read further down.
                                        dt = ds.Tables[0];
                                        foreach (DataRow row in dt.Rows)
                                        {
                                            // ClaveEntFed and the other text fields are copied as
                                            // they are. Only the salary, the start date of
                                            // employment and the SubContratacion percentages are
                                            // converted to numbers or dates.
                                            if (dt.Columns.Contains("ClaveEntFed"))
                                                Nomina12.Receptor.ClaveEntFed = Conversions.ToString(row["ClaveEntFed"]);
                                            // Conversions.ToDecimal and ToDate throw on DBNull or
                                            // text that does not parse, and the catch below wraps
                                            // that error. Only the column check guards these
                                            // reads, not the value.
                                            if (dt.Columns.Contains("SalarioDiarioIntegrado"))
                                                Nomina12.Receptor.SalarioDiarioIntegrado = Conversions.ToDecimal(row["SalarioDiarioIntegrado"]);
                                            #region attributes
                                            if (dt.Columns.Contains("SalarioBaseCotApor"))
                                                Nomina12.Receptor.SalarioBaseCotApor = Conversions.ToDecimal(row["SalarioBaseCotApor"]);
                                            // Banco is kept as a string, so any leading zeros in
                                            // the code are preserved.
                                            if (dt.Columns.Contains("Banco"))
                                                Nomina12.Receptor.Banco = Conversions.ToString(row["Banco"]);
                                            if (dt.Columns.Contains("PeriodicidadPago"))
                                                Nomina12.Receptor.PeriodicidadPago = Conversions.ToString(row["PeriodicidadPago"]);
                                            if (dt.Columns.Contains("RiesgoPuesto"))
                                                Nomina12.Receptor.RiesgoPuesto = Conversions.ToString(row["RiesgoPuesto"]);
                                            if (dt.Columns.Contains("Puesto"))
                                                Nomina12.Receptor.Puesto = Conversions.ToString(row["Puesto"]);
                                            if (dt.Columns.Contains("Departamento"))
                                                Nomina12.Receptor.Departamento = Conversions.ToString(row["Departamento"]);
                                            // NumEmpleado is stored as text, not as a number, so a
                                            // value such as 007 keeps its leading zeros.
                                            if (dt.Columns.Contains("NumEmpleado"))
                                                Nomina12.Receptor.NumEmpleado = Conversions.ToString(row["NumEmpleado"]);
                                            if (dt.Columns.Contains("TipoRegimen"))
                                                Nomina12.Receptor.TipoRegimen = Conversions.ToString(row["TipoRegimen"]);
                                            if (dt.Columns.Contains("TipoJornada"))
                                                Nomina12.Receptor.TipoJornada = Conversions.ToString(row["TipoJornada"]);
                                            // Sindicalizado is kept as the raw attribute text. No
                                            // conversion to a boolean happens here.
                                            if (dt.Columns.Contains("Sindicalizado"))
                                                Nomina12.Receptor.Sindicalizado = Conversions.ToString(row["Sindicalizado"]);
                                            if (dt.Columns.Contains("TipoContrato"))
                                                Nomina12.Receptor.TipoContrato = Conversions.ToString(row["TipoContrato"]);
                                            // The column name contains ü, so it must match the XML
                                            // attribute name character for character, or the
                                            // property is silently left unset.
                                            if (dt.Columns.Contains("Antigüedad"))
                                                Nomina12.Receptor.Antigüedad = Conversions.ToString(row["Antigüedad"]);
                                            // FechaInicioRelLaboral is parsed by
                                            // Conversions.ToDate under the thread culture. Text
                                            // that does not parse throws and is wrapped by the
                                            // catch.
                                            if (dt.Columns.Contains("FechaInicioRelLaboral"))
                                                Nomina12.Receptor.FechaInicioRelLaboral = Conversions.ToDate(row["FechaInicioRelLaboral"]);
                                            if (dt.Columns.Contains("NumSeguridadSocial"))
                                                Nomina12.Receptor.NumSeguridadSocial = Conversions.ToString(row["NumSeguridadSocial"]);
                                            // Receptor.Curp is taken from the Receptor table only,
                                            // so it is independent of the Emisor's Curp read
                                            // earlier, even though the column name is the same.
                                            if (dt.Columns.Contains("Curp"))
                                                Nomina12.Receptor.Curp = Conversions.ToString(row["Curp"]);
                                            if (dt.Columns.Contains("CuentaBancaria"))
                                                Nomina12.Receptor.CuentaBancaria = Conversions.ToString(row["CuentaBancaria"]);
                                            #endregion
                                        }
                                        // Unlike EntidadSNCF, every SubContratacion row is kept,
                                        // in document order. If the table exists but has no rows,
                                        // the list is left empty rather than null.
                                        if (ds.Tables.Contains("SubContratacion"))
                                        {
                                            // SubContrataciones is created only when the table
                                            // exists, so a Receptor with no SubContratacion
                                            // elements has the property unset, not an empty list.
                                            Nomina12.Receptor.SubContrataciones = new System.Collections.Generic.List<SubContratacionEntity>();
                                            foreach (DataRow subRow in ds.Tables["SubContratacion"].Rows)
                                            {
                                                SubContratacionEntity sub = new SubContratacionEntity();
                                                // Each SubContratacion row is mapped to its own
                                                // entity, and a missing column leaves that property
                                                // at its default.
                                                if (ds.Tables["SubContratacion"].Columns.Contains("RfcLabora"))
                                                    sub.RfcLabora = Conversions.ToString(subRow["RfcLabora"]);
                                                // PorcentajeTiempo is converted with ToDecimal under
                                                // the thread culture, so the text 50.00 gives 50.00m
                                                // when the decimal separator is a period.
                                                if (ds.Tables["SubContratacion"].Columns.Contains("PorcentajeTiempo"))
                                                    sub.PorcentajeTiempo = Conversions.ToDecimal(subRow["PorcentajeTiempo"]);
                                                Nomina12.Receptor.SubContrataciones.Add(sub);
                                            }
                                        }
                                    }
                                }
                                #endregion
                                #region Percepciones
                                // Attributes are read straight from the XmlNode here instead of
                                // through a DataSet, so an attribute that is absent simply leaves
                                // the property at its default.
                                if (r.GetElementsByTagName("nomina12:Percepciones").Count > 0)
                                {
                                    // Percepciones is created as soon as the element is found. Its
                                    // totals stay at their defaults when the matching attributes
                                    // are absent.
                                    Nomina12.Percepciones = new PercepcionesEntity();
                                    // Only the first Percepciones element's attributes are read.
                                    // The Percepcion search below, however, is not limited to that
                                    // element.
                                    XmlNode node = r.GetElementsByTagName("nomina12:Percepciones").Item(0);

                                    #region attributes
                                    // The attribute name is compared with its prefix, if any.
                                    // Attributes not listed in the cases are ignored rather than
                                    // rejected.
                                    foreach (XmlAttribute rs in node.Attributes)
                                        switch (rs.Name ?? "")
                                        {
                                            case "TotalExento":
                                                {
                                                    // Conversions.ToDecimal parses the attribute text
                                                    // using the current culture, so a value such as
                                                    // "1234.56" depends on the decimal separator of the
                                                    // thread culture.
                                                    Nomina12.Percepciones.TotalExento = Conversions.ToDecimal(rs.Value);
                                                    break;
                                                }

                                            // TotalGravado is parsed the same way as TotalExento,
                                            // so the same culture rule applies.
                                            case "TotalGravado":
                                                {
                                                    Nomina12.Percepciones.TotalGravado = Conversions.ToDecimal(rs.Value);
                                                    break;
                                                }

                                            // TotalSueldos is set only when the attribute is
                                            // present, so a Percepciones element without it keeps
                                            // the entity's default.
                                            case "TotalSueldos":
                                                {
                                                    Nomina12.Percepciones.TotalSueldos = Conversions.ToDecimal(rs.Value);
                                                    break;
                                                }
                                        }
                                    #endregion
                                    #region Percepcion
                                    // The list is created even when no Percepcion element exists,
                                    // so Percepciones.Percepciones is never null once a
                                    // Percepciones element has been found.
                                    Nomina12.Percepciones.Percepciones = new System.Collections.Generic.List<PercepcionEntity>();
                                    // This also searches the whole Nomina element, not only the
                                    // Percepciones node.
                                    foreach (XmlNode n in r.GetElementsByTagName("nomina12:Percepcion"))
                                    {
                                        // A new entity is made for each Percepcion element, and
                                        // its fields are filled from that element's own attributes
                                        // only.
                                        PercepcionEntity percepcion = new PercepcionEntity();
                                        #region attributes
                                        // Clave, Concepto and TipoPercepcion keep the raw
                                        // attribute text. Only the two amounts are converted to
                                        // decimal.
                                        foreach (XmlAttribute a in n.Attributes)
                                            switch (a.Name ?? "")
                                            {
                                                case "Clave":
                                                    {
                                                        percepcion.Clave = a.Value;
                                                        break;
                                                    }

                                                case "Concepto":
                                                    {
                                                        percepcion.Concepto = a.Value;
                                                        break;
                                                    }

                                                // The text 1000.00 gives 1000.00m when the thread
                                                // culture uses a period as decimal separator. Text
                                                // that does not parse throws and is wrapped by the
                                                // catch.
                                                case "ImporteExento":
                                                    {
                                                        percepcion.ImporteExento = Conversions.ToDecimal(a.Value);
                                                        break;
                                                    }

                                                case "ImporteGravado":
                                                    {
                                                        // ImporteGravado follows the same parsing rules as
                                                        // ImporteExento.
                                                        percepcion.ImporteGravado = Conversions.ToDecimal(a.Value);
                                                        break;
                                                    }

                                                case "TipoPercepcion":
                                                    {
                                                        percepcion.TipoPercepcion = a.Value;
                                                        break;
                                                    }
                                            }
                                        #endregion
                                        // A fresh list is made for every Percepcion, so HorasExtra
                                        // entries never leak from one perception into the next.
                                        var horasExtra = new System.Collections.Generic.List<HorasExtraEntity>();
                                        // Only the direct children of each Percepcion are checked,
                                        // so HorasExtra nested any deeper is not picked up. Every
                                        // match is added in order.
                                        foreach (XmlNode hn in n.ChildNodes)
                                        {
                                            #region HorasExtra
                                            // The node name must be exactly nomina12:HorasExtra.
                                            // Text nodes, comments and elements with other names
                                            // among the children fall through without effect.
                                            if (hn.Name == "nomina12:HorasExtra")
                                            {
                                                HorasExtraEntity horas = new HorasExtraEntity();
                                                #region attributes
                                                // Attributes not matched by the cases are ignored,
                                                // and a missing attribute leaves the property at its
                                                // default.
                                                foreach (XmlAttribute a in hn.Attributes)
                                                    switch (a.Name ?? "")
                                                    {
                                                        case "TipoHoras":
                                                            {
                                                                // TipoHoras is kept as the raw attribute text.
                                                                horas.TipoHoras = a.Value;
                                                                break;
                                                            }

                                                        case "Dias":
                                                            {
                                                                // Dias and HorasExtra are converted with ToInteger,
                                                                // so a fractional value is rounded by the VB
                                                                // conversion instead of being rejected.
                                                                horas.Dias = Conversions.ToInteger(a.Value);
                                                                break;
                                                            }

                                                        case "HorasExtra":
                                                            {
                                                                // HorasExtra uses the same rounding as Dias, so the
                                                                // text 1.5 becomes 2.
                                                                horas.HorasExtra = Conversions.ToInteger(a.Value);
                                                                break;
                                                            }

                                                        case "ImportePagado":
                                                            {
                                                                // ImportePagado is parsed under the thread culture,
                                                                // like the other amounts.
                                                                horas.ImportePagado = Conversions.ToDecimal(a.Value);
                                                                break;
                                                            }
                                                    }
                                                #endregion
                                                // The entry is added once all its attributes are
                                                // read, keeping document order among sibling
                                                // HorasExtra elements.
                                                horasExtra.Add(horas);
                                            }
                                            #endregion
                                        }
                                        // Each perception is given a list, possibly empty, so
                                        // HorasExtra is never null.
                                        percepcion.HorasExtra = horasExtra;
                                        // The children are walked a second time for
                                        // AccionesOTitulos. If several are present, the last one
                                        // replaces the earlier ones.
                                        foreach (XmlNode t in n.ChildNodes)
                                        {
                                            #region AccionesOTitulos
                                            // As with HorasExtra, the node name must match
                                            // exactly, including the nomina12 prefix.
                                            if (t.Name == "nomina12:AccionesOTitulos")
                                            {
                                                AccionesOTitulosEntity acciones = new AccionesOTitulosEntity();
                                                #region attributes
                                                // Only ValorMercado and PrecioAlOtorgarse are read.
                                                // Any other attribute is ignored.
                                                foreach (XmlAttribute rs in t.Attributes)
                                                    switch (rs.Name ?? "")
                                                    {
                                                        case "ValorMercado":
                                                            {
                                                                // ValorMercado and PrecioAlOtorgarse are both parsed
                                                                // under the thread culture.
                                                                acciones.ValorMercado = Conversions.ToDecimal(rs.Value);
                                                                break;
                                                            }

                                                        case "PrecioAlOtorgarse":
                                                            {
                                                                acciones.PrecioAlOtorgarse = Conversions.ToDecimal(rs.Value);
                                                                break;
                                                            }
                                                    }
                                                #endregion
                                                // Without any AccionesOTitulos child, the property
                                                // keeps the entity's default.
                                                percepcion.AccionesOTitulos = acciones;
                                            }
                                            #endregion
                                        }
                                        // The perception is added once its attributes and both
                                        // child walks are done, so the list follows the document
                                        // order of Percepcion elements.
                                        Nomina12.Percepciones.Percepciones.Add(percepcion);
                                    }
                                    #endregion
                                    #region JubilacionPensionRetiro
                                    // This searches the entire Nomina element. Each match replaces
                                    // the previous one, so only the last JubilacionPensionRetiro
                                    // is kept, and with none the property is left unset.
                                    foreach (XmlNode n in r.GetElementsByTagName("nomina12:JubilacionPensionRetiro"))
                                    {
                                        // A new entity is made for each match, so the values kept
                                        // are only those of the last element, with no merging
                                        // across elements.
                                        JubilacionPensionRetiroEntity j = new JubilacionPensionRetiroEntity();
                                        #region attributes
                                        // Each of the five amounts is set only when its attribute
                                        // is present, and each is parsed with ToDecimal under the
                                        // thread culture.
                                        foreach (XmlAttribute rs in n.Attributes)
                                            switch (rs.Name ?? "")
                                            {
                                                case "TotalUnaExhibicion":
                                                    {
                                                        j.TotalUnaExhibicion = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }

                                                case "TotalParcialidad":
                                                    {
                                                        j.TotalParcialidad = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }

                                                case "MontoDiario":
                                                    {
                                                        j.MontoDiario = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }

                                                case "IngresoAcumulable":
                                                    {
                                                        j.IngresoAcumulable = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }

                                                case "IngresoNoAcumulable":
                                                    {
                                                        j.IngresoNoAcumulable = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }
                                            }
                                        #endregion
                                        // Each match overwrites the property, which is why only
                                        // the last element survives.
                                        Nomina12.Percepciones.JubilacionPensionRetiro = j;
                                    }
                                    #endregion
                                    #region SeparacionIndemnizacion
                                    // Last match wins here too, the same as for
                                    // JubilacionPensionRetiro.
                                    foreach (XmlNode n in r.GetElementsByTagName("nomina12:SeparacionIndemnizacion"))
                                    {
                                        // A new entity is made for each match, so fields missing
                                        // from the last element keep their defaults rather than
                                        // values from an earlier one.
                                        SeparacionIndemnizacionEntity separacion = new SeparacionIndemnizacionEntity();
                                        #region attributes
                                        foreach (XmlAttribute rs in n.Attributes)
                                            switch (rs.Name ?? "")
                                            {
                                                // The attribute name contains ñ and must match
                                                // exactly. ToInteger rounds a fractional value half
                                                // to even, so 10.5 becomes 10.
                                                case "NumAñosServicio":
                                                    {
                                                        separacion.NumAñosServicio = Conversions.ToInteger(rs.Value);
                                                        break;
                                                    }

                                                case "TotalPagado":
                                                    {
                                                        // TotalPagado and the other amounts here are parsed
                                                        // with ToDecimal under the thread culture.
                                                        separacion.TotalPagado = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }

                                                case "UltimoSueldoMensOrd":
                                                    {
                                                        separacion.UltimoSueldoMensOrd = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }

                                                case "IngresoAcumulable":
                                                    {
                                                        separacion.IngresoAcumulable = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }

                                                case "IngresoNoAcumulable":
                                                    {
                                                        separacion.IngresoNoAcumulable = Conversions.ToDecimal(rs.Value);
                                                        break;
                                                    }
                                            }
                                        #endregion
                                        // Each match overwrites the property, as for
                                        // JubilacionPensionRetiro.
                                        Nomina12.Percepciones.SeparacionIndemnizacion = separacion;
                                    }
                                    #endregion
                                }
                                #endregion
                            }
                            #endregion
                        }
                    }
                    #endregion
                    // The object is returned even if no nomina12:Nomina element was found, with
                    // only the data-set parts filled in.
                    return Nomina12;
                }
                else
                {
                    // Reached for a null Ds, a missing Nomina table or one without rows. The catch
                    // rewraps this exception with the stack trace appended.
                    throw new System.Exception("El archivo no tiene informacion relacionada con el complemento Nomina.");
                }
                #endregion
            }
            catch (Exception ex)
            {
                // ProjectData.SetProjectError records the error for the VB runtime's Err object
                // before it is rethrown.
                ProjectData.SetProjectError(ex);
                // The new exception keeps the original text and stack trace only inside its
                // message. The original exception type and InnerException are lost, so callers can
                // catch only the base Exception.
                throw new Exception(ex.Message + "\r\n" + ex.StackTrace);
            }
        }

        /// <summary>
        /// Returns the rows of the table named childTable that belong to parent. It uses a
        /// DataRelation from parent's table when one exists, and otherwise returns every row of
        /// that table. Callers check Tables.Contains first, because the fallback indexes Tables by
        /// name.
        /// </summary>
        private static DataRow[] ChildRowsOf(DataRow parent, string childTable)
        {
            // Only relations in which parent's table is the parent are checked. The first one
            // whose child table has the right name is used.
            foreach (DataRelation rel in parent.Table.ChildRelations)
            {
                // The comparison uses C# string equality, so it is case-sensitive and ordinal. A
                // table named subsidioalempleo would not match SubsidioAlEmpleo.
                if (rel.ChildTable.TableName == childTable)
                    return parent.GetChildRows(rel);
            }
            // DataTableCollection returns null for an absent name, so without the callers'
            // Contains check this line would throw a NullReferenceException. Select with no filter
            // returns all rows of the table.
            return parent.Table.DataSet.Tables[childTable].Select();
        }
    }
}
