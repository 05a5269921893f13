Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT
Imports LORVAVEX.PROCNASA.BackgroundTask

Namespace BusinessLayer.DIOT

    ''' <summary>
    ''' The DIOT (informative return of operations with third parties): the supplier vouchers of a month with
    ''' their VAT bases, their payments, the imports of the customs data stage (pedimentos) and the return rows
    ''' grouped by supplier.
    ''' </summary>
    Public Class CLS_DIOT_BAL

        ''' <summary>Where the vouchers come from: the program's own book (Facturas), its payments (Pagos) or AuditaNET.</summary>
        Public Enum Origen
            ''' <summary>
            ''' The name of Facturas, read through [Enum].GetName, is the origin text
            ''' GetFacturasDIOT passes to GetFacturas.
            ''' </summary>
            Facturas
            Pagos
            AuditaNet
        End Enum

        ''' <summary>
        ''' Written on every supplier row of the return. GetData writes "05" as the third-party type
        ''' on import rows instead of this value.
        ''' </summary>
        Public Const TipoTercero As String = "04"
        Public Const TipoOperacion As String = "85"
        ''' <summary>
        ''' The text columns of the return. NewDiotTable adds them in upper case, so they are read
        ''' as "RFC", "IDFISCAL" and so on.
        ''' </summary>
        Public Shared ReadOnly ColumnsDIOT As String() = {"TipoTercero", "TipoOperacion", "RFC", "IDFISCAL", "NombreExtranjero", "PaisResidencia", "Nacionalidad"}
        ''' <summary>
        ''' The amount columns. NewFacturasTable and NewDiotTable both add them in upper case, so
        ''' Impuestos and GetData address them as, for example, "VALOR ACTOS 16%".
        ''' </summary>
        Public Shared ReadOnly ColumnsImpuestos As String() = {"Valor Actos 16%", "Valor Actos 15%", "IVANoAcreditable16%", "Valor Actos 11%", "Valor Actos 10%", "Valor Actos 8%", "IVANoAcreditable11%", "IVANoAcreditable8%", "ValorActosByS16%", "IVANoAcreditableImportacion16%", "ValorActosByS11%", "IVANoAcreditableImportacion11%", "ValorActosBySExentos", "Valor Actos 0%", "ActosExentos", "IVARetenido", "Devoluciones"}

        ''' <summary>
        ''' Receives the events raised by Fire. When it is Nothing, every event is dropped.
        ''' </summary>
        Public Property Callback As CLS_BackgroundCallBack
        Public Property ConnectionString As String

        ''' <summary>
        ''' A new data object per call; it shares only the connection string with the others.
        ''' </summary>
        Private Function Db() As CLS_BaseDataObject
            Return New CLS_BaseDataObject With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>
        ''' The physical header table of book gMaestra. GetFacturas and Pagos treat an empty name as
        ''' "no vouchers" and return empty results.
        ''' </summary>
        Private Function MaestraTable() As String
            Return New CLS_MAESTRA With {.ConnectionString = Db().ConnectionString}.GetHeaderTableName("gMaestra")
        End Function

        ''' <summary>
        ''' Wraps the arguments in one CLS_BackgroundResponseInfo. The steps raised in this class
        ''' are LOAD, SHOWSPLASH, FINISHED, UPDATEFILES, UPDATEROW and ERROR.
        ''' </summary>
        Private Sub Fire(ByVal StepCustom As String, Optional ByVal MssgGral As String = Nothing, Optional ByVal MssgDet As String = Nothing, Optional ByVal Table As DataTable = Nothing, Optional ByVal IntValue As Integer = 0)
            If Callback IsNot Nothing Then Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = StepCustom, .MssgGral = MssgGral, .MssgDet = MssgDet, .TableValue = Table, .IntValue = IntValue})
        End Sub

#Region "Comprobantes"

        ''' <summary>
        ''' Nothing, DBNull and text that does not parse all give 0. Parsing uses the invariant
        ''' culture with NumberStyles.Any, so "1,234.56" reads as 1234.56 on any machine.
        ''' </summary>
        Private Shared Function Dec(ByVal Value As Object) As Decimal
            Dim d As Decimal
            If Value Is Nothing OrElse IsDBNull(Value) Then Return 0D
            If Decimal.TryParse(Convert.ToString(Value, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d
            Return 0D
        End Function

        ''' <summary>
        ''' Looks the attribute up by the given name, then by its lower-case form, so "Importe" also
        ''' finds "importe". A node without attributes (a text or comment node) or a missing
        ''' attribute gives "".
        ''' </summary>
        Private Shared Function Attr(ByVal Node As XmlNode, ByVal Name As String) As String
            Dim a = If(Node.Attributes Is Nothing, Nothing, Node.Attributes(Name))
            If a Is Nothing Then a = If(Node.Attributes Is Nothing, Nothing, Node.Attributes(Name.ToLower()))
            Return If(a Is Nothing, "", a.Value)
        End Function

        ''' <summary>
        ''' Blank or malformed XML gives Nothing instead of throwing, so one bad voucher does not
        ''' stop the month. Impuestos then falls back to the stored amounts, and Pagos skips the
        ''' voucher.
        ''' </summary>
        Private Shared Function LoadXml(ByVal Xml As String) As XmlDocument
            If String.IsNullOrWhiteSpace(Xml) Then Return Nothing
            Try
                Dim doc As New XmlDocument
                doc.LoadXml(Xml)
                Return doc
            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>The supplier vouchers of the month (income and credit notes, in force) with their DIOT columns.</summary>
        Public Function GetFacturas(ByVal Year As Integer, ByVal Month As Integer, ByVal Origin As String) As DataTable
            Dim dt = NewFacturasTable()
            Dim t = MaestraTable()
            If String.IsNullOrEmpty(t) Then Return dt
            ' Takes the whole year of supplier vouchers that are not cancelled (a NULL Cancelado
            ' counts as in force). The month is checked in the loop against FechaFacturacion.
            Dim src = Db().ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND Origen = 'Proveedores' AND Anio = @y AND ISNULL(Cancelado, 0) = 0 ORDER BY NUM_DOC", t), {"@y"}, {Year})
            ' The payments of all suppliers are read once and then looked up by UUID for each
            ' voucher.
            Dim pagos = PagosPorFactura()
            For Each r As DataRow In src.Rows
                ' A missing invoice date becomes Date.MinValue, which is month 1, so such a
                ' voucher passes only when Month is 1.
                Dim fecha = If(IsDBNull(r("FechaFacturacion")), Date.MinValue, CDate(r("FechaFacturacion")))
                If fecha.Month <> Month Then Continue For
                Dim tipo = Convert.ToString(r("TipoComprobante")).ToLower()
                ' Drops types beginning with p, n or t in any case, keeping kinds such as "I" and
                ' "E". The "p" vouchers are the payment complements that Pagos reads.
                If tipo.StartsWith("p") OrElse tipo.StartsWith("n") OrElse tipo.StartsWith("t") Then Continue For
                Dim row = dt.NewRow()
                ' ID is the row's 0-based position in the result.
                row("ID") = dt.Rows.Count
                row("NUM_DOC") = r("NUM_DOC")
                For Each c In {"Origen", "TipoComprobante", "Serie", "Folio", "Version", "MetodoDePago", "FormaDePago", "Moneda", "RFCEmisor", "RazonSocialEmisor", "RFCReceptor", "RazonSocialReceptor"}
                    ' A column is copied only when gMaestra has it, and DBNull becomes "".
                    If src.Columns.Contains(c) Then row(c) = If(IsDBNull(r(c)), "", Convert.ToString(r(c)))
                Next
                ' The UUID is upper-cased because the keys of PagosPorFactura (IdDocumento) are
                ' upper-cased too, and the lookup is case-sensitive.
                row("UUID") = Convert.ToString(r("uuid")).ToUpper()
                Dim tc = If(src.Columns.Contains("TipoDeCambio"), Dec(r("TipoDeCambio")), 0D)
                ' A missing, zero or unparseable exchange rate becomes 1, so peso vouchers keep
                ' their amounts. ValidadorFacturas later flags a foreign-currency voucher whose
                ' rate ended up as 1.
                If tc = 0D Then tc = 1D
                row("TipoCambio") = tc
                row("SubTotal") = Dec(r("Subtotal"))
                row("IVA") = Dec(r("Iva"))
                row("Total") = Dec(r("Total"))
                row("NumeroPoliza") = If(src.Columns.Contains("PolizaGenerada") AndAlso Not IsDBNull(r("PolizaGenerada")), Convert.ToString(r("PolizaGenerada")), "")
                Dim pagado As Decimal = 0D
                ' When the voucher has no payments, TryGetValue leaves pagado at 0.
                pagos.TryGetValue(CStr(row("UUID")), pagado)
                row("TotalDePagos") = pagado
                ' Credit notes are not matched to invoices here, so this is always 0.
                row("TotalDeNotas") = 0D
                ' The voucher is treated as a credit note when its type begins with "e". A NULL
                ' XML becomes "", so LoadXml returns Nothing and Impuestos uses its fallback.
                Impuestos(row, LoadXml(If(IsDBNull(r("XML")), "", CStr(r("XML")))), tc, tipo.StartsWith("e"))
                dt.Rows.Add(row)
            Next
            Return dt
        End Function

        ''' <summary>
        ''' The voucher grid: text columns, then Double amounts, then the Boolean flags, then the
        ''' upper-cased Decimal tax columns. The flags default to False, so a row that
        ''' ValidadorFacturas has not checked does not apply.
        ''' </summary>
        Private Shared Function NewFacturasTable() As DataTable
            Dim dt As New DataTable("Facturas")
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("NUM_DOC", GetType(Integer))
            For Each c In {"Origen", "TipoComprobante", "Serie", "Folio", "UUID", "Version", "MetodoDePago", "FormaDePago", "Moneda", "RFCEmisor", "RazonSocialEmisor", "RFCReceptor", "RazonSocialReceptor", "Mensaje", "NumeroPoliza"}
                dt.Columns.Add(c, GetType(String))
            Next
            For Each c In {"TipoCambio", "SubTotal", "IVA", "Total", "TotalDePagos", "TotalDeNotas", "TotalPagado", "Saldo"}
                dt.Columns.Add(c, GetType(Double))
            Next
            For Each c In {"Pagado", "Aplica", "HasError"}
                dt.Columns.Add(c, GetType(Boolean)).DefaultValue = False
            Next
            For Each c In ColumnsImpuestos
                dt.Columns.Add(c.ToUpper(), GetType(Decimal))
            Next
            Return dt
        End Function

        ''' <summary>
        ''' The VAT bases of the voucher from its concepts' transfers (rate 16%, 8%, 0% or exempt) and its VAT withheld,
        ''' in pesos. A credit note (egreso) gives its VAT as returns. Without taxes by concept (CFDI 3.2) the 16% base is VAT / 0.16.
        ''' </summary>
        Private Shared Sub Impuestos(ByVal Row As DataRow, ByVal Doc As XmlDocument, ByVal TipoCambio As Decimal, ByVal Egreso As Boolean)
            Dim b16, b8, b0, exento, retenido, iva As Decimal
            Dim porConcepto As Boolean = False
            If Doc IsNot Nothing Then
                ' Concept-level transfers are matched by local-name, so any CFDI namespace works.
                ' Finding any transfer at all, even a non-VAT one, marks the voucher as taxed by
                ' concept and turns off the fallback.
                For Each n As XmlNode In Doc.SelectNodes("//*[local-name()='Concepto']/*[local-name()='Impuestos']/*[local-name()='Traslados']/*[local-name()='Traslado']")
                    porConcepto = True
                    ' Only transfers whose Impuesto is "002" are added to the bases.
                    If Attr(n, "Impuesto") <> "002" Then Continue For
                    Dim base = Dec(Attr(n, "Base"))
                    ' An exempt transfer adds its base to exento; neither its rate nor its amount
                    ' is read.
                    If Attr(n, "TipoFactor") = "Exento" Then
                        exento += base
                    Else
                        Dim tasa = Dec(Attr(n, "TasaOCuota"))
                        iva += Dec(Attr(n, "Importe"))
                        ' The rate picks the base. A rate of 0.15 or more goes to 16%, any rate
                        ' above 0 and below 0.15 goes to 8%, and 0 goes to 0%. For example, Base
                        ' 1000 at TasaOCuota 0.160000 adds 1000 to b16, and its Importe of 160
                        ' adds to iva.
                        If tasa >= 0.15D Then
                            b16 += base
                        ElseIf tasa > 0D Then
                            b8 += base
                        Else
                            b0 += base
                        End If
                    End If
                Next
                ' Only withholdings at the voucher level are read; withholdings at the concept
                ' level are ignored.
                Dim ret = Doc.SelectSingleNode("/*[local-name()='Comprobante']/*[local-name()='Impuestos']/*[local-name()='Retenciones']")
                If ret IsNot Nothing Then
                    For Each n As XmlNode In ret.ChildNodes
                        ' A withholding counts when it gives either the code form "002" or the
                        ' name form "IVA".
                        If Attr(n, "Impuesto") = "002" OrElse Attr(n, "impuesto") = "IVA" Then retenido += Dec(Attr(n, "Importe"))
                    Next
                End If
            End If
            ' Fallback for vouchers without concept transfers: all VAT is taken as 16% and the
            ' rest of the subtotal as 0%. For example, SubTotal 1500 with IVA 160 gives b16 =
            ' Round(160 / 0.16, 2) = 1000 and b0 = 1500 - 1000 = 500. The Max keeps b0 from going
            ' negative.
            If Not porConcepto Then
                iva = CDec(Row("IVA"))
                b16 = Math.Round(iva / 0.16D, 2)
                b0 = Math.Max(0D, CDec(Row("SubTotal")) - b16)
            End If
            ' A credit note writes only its VAT, converted to pesos and rounded, into
            ' DEVOLUCIONES. None of its bases are written.
            If Egreso Then
                Row("DEVOLUCIONES") = Math.Round(iva * TipoCambio, 0)
                Return
            End If
            ' Each amount is converted at the exchange rate and rounded to whole units (Math.Round
            ' rounds half to even). For example, b16 = 1000 at rate 17.5 gives 17500. Zero amounts
            ' leave the cell DBNull, which Dec reads as 0 in GetData.
            If b16 > 0 Then Row("VALOR ACTOS 16%") = Math.Round(b16 * TipoCambio, 0)
            If b8 > 0 Then Row("VALOR ACTOS 8%") = Math.Round(b8 * TipoCambio, 0)
            If b0 > 0 Then Row("VALOR ACTOS 0%") = Math.Round(b0 * TipoCambio, 0)
            If exento > 0 Then Row("ACTOSEXENTOS") = Math.Round(exento * TipoCambio, 0)
            If retenido > 0 Then Row("IVARETENIDO") = Math.Round(retenido * TipoCambio, 0)
        End Sub

        ''' <summary>The payments (payment complements) of suppliers: one row a related document paid.</summary>
        Public Function GetPagos(ByVal Year As Integer, ByVal Month As Integer, ByVal Origin As String) As DataTable
            ' One row per related document of each payment whose FechaPago falls in the month.
            Dim dt As New DataTable("Pagos")
            For Each c In {"UUID", "UUIDDOCTOREL", "RFCEmisor", "MonedaDR", "MetodoDePagoDR"}
                dt.Columns.Add(c, GetType(String))
            Next
            dt.Columns.Add("FechaPago", GetType(Date))
            dt.Columns.Add("NumParcialidad", GetType(Integer))
            dt.Columns.Add("ImpSaldoAnt", GetType(Decimal))
            dt.Columns.Add("ImpPagado", GetType(Decimal))
            dt.Columns.Add("ImpSaldoInsoluto", GetType(Decimal))
            For Each p In Pagos()
                ' A payment whose date did not parse is dated year 1 and so falls in no requested
                ' month.
                If p.Fecha.Year = Year AndAlso p.Fecha.Month = Month Then
                    dt.Rows.Add(p.UUID, p.DoctoRel, p.RFC, p.Moneda, p.Metodo, p.Fecha, p.Parcialidad, p.SaldoAnt, p.Pagado, p.SaldoInsoluto)
                End If
            Next
            Return dt
        End Function

        ''' <summary>
        ''' One related document of one payment node, with the UUID and RFC of the complement that
        ''' holds it.
        ''' </summary>
        Private Class Pago
            Public UUID, DoctoRel, RFC, Moneda, Metodo As String
            Public Fecha As Date
            Public Parcialidad As Integer
            Public SaldoAnt, Pagado, SaldoInsoluto As Decimal
        End Class

        ''' <summary>
        ''' Reads every supplier payment complement in force, of any date. GetPagos filters by
        ''' month, but PagosPorFactura sums payments of every date.
        ''' </summary>
        Private Function Pagos() As List(Of Pago)
            Dim l As New List(Of Pago)
            Dim t = MaestraTable()
            If String.IsNullOrEmpty(t) Then Return l
            For Each r As DataRow In Db().ExecuteDatatable(String.Format("SELECT uuid, RFCEmisor, XML FROM {0} WHERE NUM_DOC > 0 AND Origen = 'Proveedores' AND TipoComprobante LIKE 'p%' AND ISNULL(Cancelado, 0) = 0", t)).Rows
                Dim doc = LoadXml(If(IsDBNull(r("XML")), "", CStr(r("XML"))))
                If doc Is Nothing Then Continue For
                ' Pago nodes are found anywhere in the document; their DoctoRelacionado nodes must
                ' be direct children.
                For Each pg As XmlNode In doc.SelectNodes("//*[local-name()='Pago']")
                    Dim fecha As Date
                    ' When FechaPago does not parse, fecha stays Date.MinValue.
                    Date.TryParse(Attr(pg, "FechaPago"), CultureInfo.InvariantCulture, DateTimeStyles.None, fecha)
                    For Each d As XmlNode In pg.SelectNodes("*[local-name()='DoctoRelacionado']")
                        ' Amounts and the installment number go through Dec, so a missing
                        ' attribute gives 0 instead of an error.
                        l.Add(New Pago With {.UUID = Convert.ToString(r("uuid")).ToUpper(), .DoctoRel = Attr(d, "IdDocumento").ToUpper(), .RFC = Convert.ToString(r("RFCEmisor")),
                              .Moneda = Attr(d, "MonedaDR"), .Metodo = Attr(d, "MetodoDePagoDR"), .Fecha = fecha, .Parcialidad = CInt(Dec(Attr(d, "NumParcialidad"))),
                              .SaldoAnt = Dec(Attr(d, "ImpSaldoAnt")), .Pagado = Dec(Attr(d, "ImpPagado")), .SaldoInsoluto = Dec(Attr(d, "ImpSaldoInsoluto"))})
                    Next
                Next
            Next
            Return l
        End Function

        ''' <summary>
        ''' Sums ImpPagado per related invoice UUID. For example, installments of 500 and 300
        ''' against one invoice give 800 under its UUID.
        ''' </summary>
        Private Function PagosPorFactura() As Dictionary(Of String, Decimal)
            Dim d As New Dictionary(Of String, Decimal)
            For Each p In Pagos()
                d(p.DoctoRel) = If(d.ContainsKey(p.DoctoRel), d(p.DoctoRel), 0D) + p.Pagado
            Next
            Return d
        End Function

        ''' <summary>
        ''' Checks each voucher: one paid in a single exhibition (PUE) counts as paid, one in installments (PPD) by its payments.
        ''' A voucher not fully paid or in foreign currency without exchange rate has an error; only vouchers without error apply.
        ''' </summary>
        Public Sub ValidadorFacturas(ByVal Facturas As DataTable)
            For Each r As DataRow In Facturas.Rows
                Dim total = CDec(r("Total"))
                ' PPD vouchers count as paid by the sum of their payments. Any other method,
                ' including an empty one, counts as paid in full.
                Dim pagado = If(Convert.ToString(r("MetodoDePago")).ToUpper().StartsWith("PPD"), CDec(r("TotalDePagos")), total)
                r("TotalPagado") = pagado
                r("Saldo") = total - pagado
                ' One cent of tolerance: Total 1160 with payments of 1159.995 counts as paid.
                ' Saldo goes negative when the payments exceed the total.
                r("Pagado") = total - pagado <= 0.01D
                Dim errores As New List(Of String)
                Dim moneda = Convert.ToString(r("Moneda")).ToUpper()
                ' An empty currency counts as pesos. A foreign currency is flagged when its rate
                ' is exactly 1, which includes a rate that GetFacturas defaulted to 1.
                If moneda <> "" AndAlso moneda <> "MXN" AndAlso moneda <> "PESOS" AndAlso CDec(r("TipoCambio")) = 1D Then errores.Add("Moneda extranjera sin tipo de cambio")
                If Not CBool(r("Pagado")) Then errores.Add("Factura no pagada en su totalidad")
                If String.IsNullOrEmpty(Convert.ToString(r("RFCEmisor"))) Then errores.Add("Sin RFC del proveedor")
                r("HasError") = errores.Count > 0
                r("Mensaje") = String.Join(", ", errores)
                ' Aplica is the opposite of HasError, and GetData sums only the rows where Aplica
                ' is set.
                r("Aplica") = errores.Count = 0
            Next
        End Sub

        ''' <summary>The supplier vouchers of the month checked for the DIOT (payments counted up to the end date).</summary>
        Public Function GetFacturasDIOT(ByVal FechaFin As Date, ByVal Periodo As Integer, ByVal Year As Integer, ByVal Month As Integer) As DataTable
            ' The origin text is "Facturas"; the rows are then checked in place by
            ' ValidadorFacturas.
            Dim dt = GetFacturas(Year, Month, [Enum].GetName(GetType(Origen), Origen.Facturas))
            ValidadorFacturas(dt)
            Return dt
        End Function

        ''' <summary>
        ''' Reads the XML stored in gMaestra by UUID; an unknown UUID gives "".
        ''' </summary>
        Public Function GetXML(ByVal UUID As String) As String
            Return New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}.GetXML(UUID)
        End Function

        ''' <summary>
        ''' The UTF-8 bytes of that XML; an unknown UUID gives an empty array.
        ''' </summary>
        Public Function GetByteXML(ByVal UUID As String) As Byte()
            Return System.Text.Encoding.UTF8.GetBytes(GetXML(UUID))
        End Function

        ''' <summary>The XML of a voucher downloaded by AuditaNET (kept with the other vouchers, by UUID).</summary>
        Public Function getXMLAuditaNet(ByVal UUID As String) As String
            Return New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}.GetGenericXML(UUID)
        End Function

        Public Function GetByteXMLAuditaNet(ByVal UUID As String) As Byte()
            Return System.Text.Encoding.UTF8.GetBytes(getXMLAuditaNet(UUID))
        End Function

#End Region

#Region "Declaración"

        ''' <summary>An empty return: the text columns, then the amount columns (upper case).</summary>
        Public Shared Function NewDiotTable() As DataTable
            Dim dt As New DataTable("DIOT")
            For Each c In ColumnsDIOT
                dt.Columns.Add(c.ToUpper(), GetType(String))
            Next
            For Each c In ColumnsImpuestos
                dt.Columns.Add(c.ToUpper(), GetType(Decimal))
            Next
            Return dt
        End Function

        ''' <summary>The return of the month: one row per supplier RFC of the applying vouchers, then one per applying import.</summary>
        Public Function GetData(ByVal Year As Integer, ByVal Month As Integer) As DataTable
            Dim dt = NewDiotTable()
            ' The end date passed is the first day of the next month minus one day, which is the
            ' month's last day. The period is Year * 100 + Month.
            Dim facturas = GetFacturasDIOT(New Date(Year, Month, 1).AddMonths(1).AddDays(-1), Year * 100 + Month, Year, Month)
            ' Applying vouchers are grouped by issuer RFC in upper case, so case variants of one
            ' RFC share a row. A voucher with no RFC never reaches here, because ValidadorFacturas
            ' flags it.
            For Each grupo In facturas.Rows.Cast(Of DataRow).Where(Function(r) CBool(r("Aplica"))).GroupBy(Function(r) Convert.ToString(r("RFCEmisor")).ToUpper())
                Dim row = dt.NewRow()
                row("RFC") = grupo.Key
                row("TIPOTERCERO") = TipoTercero
                row("TIPOOPERACION") = TipoOperacion
                For Each c In ColumnsImpuestos
                    ' Each tax column is summed over the supplier's vouchers. A sum of 0 or less
                    ' leaves the cell DBNull instead of writing 0.
                    Dim suma = grupo.Sum(Function(r) Dec(r(c.ToUpper())))
                    If suma > 0 Then row(c.ToUpper()) = suma
                Next
                dt.Rows.Add(row)
            Next
            ' Each applying import adds a row of its own with no RFC, carrying the foreign
            ' supplier's fiscal id, name and country.
            For Each p As DataRow In GetReportePartidasPedimentos(Year, Month, "PEDIMENTOS").Select("Aplica = True")
                Dim pais = GetCountryCode(Convert.ToString(p("PaisFacturacion")))
                Dim row = dt.NewRow()
                row("TIPOTERCERO") = "05"
                row("TIPOOPERACION") = TipoOperacion
                row("IDFISCAL") = p("IndentFiscalProveedor")
                row("NOMBREEXTRANJERO") = p("ProveedorMercancia")
                row("PAISRESIDENCIA") = pais
                row("NACIONALIDAD") = pais
                ' The 16% base is recovered from the import VAT, for example VAT 1600 gives 10000.
                row("VALORACTOSBYS16%") = Math.Round(Dec(p("IvaImportacion")) / 0.16D, 0)
                dt.Rows.Add(row)
            Next
            Return dt
        End Function

        ''' <summary>A table of the rows of a query of anonymous objects (one column a property).</summary>
        Public Function ConvertToDataTable(Of T)(ByVal Source As IEnumerable(Of T)) As DataTable
            ' A Nullable property gets its underlying type as the column type, because DataTable
            ' columns cannot be Nullable(Of T). Values that are Nothing are stored as DBNull.
            Dim dt As New DataTable
            Dim props = GetType(T).GetProperties()
            For Each p In props
                dt.Columns.Add(p.Name, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType))
            Next
            For Each item In Source
                dt.Rows.Add(props.Select(Function(p) If(p.GetValue(item, Nothing), DBNull.Value)).ToArray())
            Next
            Return dt
        End Function

        ''' <summary>The two-letter country code of the return for the three-letter code of the customs data ("USA" gives "US").</summary>
        Public Function GetCountryCode(ByVal Pais As String) As String
            If String.IsNullOrWhiteSpace(Pais) Then Return ""
            Pais = Pais.Trim().ToUpper()
            ' A code of two letters is returned upper-cased without a lookup.
            If Pais.Length = 2 Then Return Pais
            ' Searches the regions of the specific cultures for the three-letter code, so "usa"
            ' gives "US". Regions RegionInfo rejects are skipped by the Catch. A code with no
            ' match is returned upper-cased and unchanged.
            For Each c In CultureInfo.GetCultures(CultureTypes.SpecificCultures)
                Try
                    Dim r As New RegionInfo(c.Name)
                    If r.ThreeLetterISORegionName = Pais Then Return r.TwoLetterISORegionName
                Catch
                End Try
            Next
            Return Pais
        End Function

#End Region

#Region "Comercio exterior (data stage)"

        ''' <summary>
        ''' Each data stage record type has its own table; type "505" maps to DIOT_DS505.
        ''' </summary>
        Private Shared Function DataStageTable(ByVal Type As String) As String
            Return "DIOT_DS" & Type
        End Function

        Private Function ReadDataStage(ByVal Type As String) As DataTable
            Dim d = Db()
            ' A record type that was never imported gives an empty table with no columns, so
            ' callers simply find no rows.
            If CInt(d.ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @t", {"@t"}, {DataStageTable(Type)})) = 0 Then Return New DataTable
            Return d.ExecuteDatatable(String.Format("SELECT * FROM {0}", DataStageTable(Type)))
        End Function

        ''' <summary>
        ''' Identifies an import by patente, pedimento and customs section joined with "-". This key
        ''' links the 505 invoices to the 510 and 557 VAT lines.
        ''' </summary>
        Private Shared Function Clave(ByVal r As DataRow) As String
            Return String.Format("{0}-{1}-{2}", r("Patente"), r("Pedimento"), r("SeccionAduanera"))
        End Function

        ''' <summary>
        ''' A row counts only when it has a FechaPagoReal that parses in the invariant culture and
        ''' falls in that year and month. A table without that column counts nothing.
        ''' </summary>
        Private Shared Function EnPeriodo(ByVal r As DataRow, ByVal Year As Integer, ByVal Month As Integer) As Boolean
            Dim f As Date
            If Not r.Table.Columns.Contains("FechaPagoReal") Then Return False
            If Not Date.TryParse(Convert.ToString(r("FechaPagoReal")), CultureInfo.InvariantCulture, DateTimeStyles.None, f) Then Return False
            Return f.Year = Year AndAlso f.Month = Month
        End Function

        ''' <summary>
        ''' PEDIMENTOS: the invoices of the imports paid in the month (record 505) with the import VAT (contribution 3 of
        ''' records 510 and 557) on the first invoice of each import. IVA: those VAT lines. Both keyed by Clave.
        ''' </summary>
        Public Function GetReportePartidasPedimentos(ByVal Year As Integer, ByVal Month As Integer, ByVal Tipo As String) As DataTable
            Dim iva As New DataTable("IVA")
            For Each c In {"Clave", "Registro", "Fraccion", "SecuenciaFraccion", "ClaveContribucion", "FormaPago"}
                iva.Columns.Add(c, GetType(String))
            Next
            iva.Columns.Add("ImportePago", GetType(Decimal))
            ' Reads both VAT record types and keeps only the lines with ClaveContribucion "3" in
            ' the month.
            For Each reg In {"510", "557"}
                For Each r As DataRow In ReadDataStage(reg).Rows
                    If Not EnPeriodo(r, Year, Month) OrElse Convert.ToString(r("ClaveContribucion")).Trim() <> "3" Then Continue For
                    ' Fraccion and SecuenciaFraccion are optional; when the record lacks them they
                    ' are "".
                    iva.Rows.Add(Clave(r), reg, If(r.Table.Columns.Contains("Fraccion"), r("Fraccion"), ""), If(r.Table.Columns.Contains("SecuenciaFraccion"), r("SecuenciaFraccion"), ""),
                                 r("ClaveContribucion"), r("FormaPago"), Dec(r("ImportePago")))
                Next
            Next
            ' A Tipo of "IVA" in any case returns the VAT lines; any other Tipo builds the invoice
            ' table.
            If String.Equals(Tipo, "IVA", StringComparison.OrdinalIgnoreCase) Then Return iva

            Dim facturas = ReadDataStage("505")
            Dim ped As New DataTable("PEDIMENTOS")
            ped.Columns.Add("Clave", GetType(String))
            ' Every 505 column is copied as text except the identity column NUM_DOC.
            For Each c As DataColumn In facturas.Columns
                If c.ColumnName <> "NUM_DOC" Then ped.Columns.Add(c.ColumnName, GetType(String))
            Next
            ' The columns GetData reads are added when the file lacked them, so they read as empty
            ' instead of failing.
            For Each c In {"PaisFacturacion", "IndentFiscalProveedor", "ProveedorMercancia"}
                If Not ped.Columns.Contains(c) Then ped.Columns.Add(c, GetType(String))
            Next
            ped.Columns.Add("IvaImportacion", GetType(Decimal))
            ped.Columns.Add("Aplica", GetType(Boolean))
            ' Holds the Claves that have already received their VAT.
            Dim vistas As New HashSet(Of String)
            For Each r As DataRow In facturas.Rows
                If Not EnPeriodo(r, Year, Month) Then Continue For
                Dim row = ped.NewRow()
                row("Clave") = Clave(r)
                For Each c As DataColumn In facturas.Columns
                    If c.ColumnName <> "NUM_DOC" Then row(c.ColumnName) = r(c)
                Next
                ' Si una importación tiene varias facturas, su IVA va en la primera.
                row("IvaImportacion") = If(vistas.Add(CStr(row("Clave"))), iva.Rows.Cast(Of DataRow).Where(Function(x) CStr(x("Clave")) = CStr(row("Clave"))).Sum(Function(x) CDec(x("ImportePago"))), 0D)
                ' For example, an import with two invoices and VAT lines of 300 and 200 gives the
                ' first invoice 500 and Aplica True, and the second 0 and False. GetData therefore
                ' writes one return row per import, not one per invoice.
                row("Aplica") = CDec(row("IvaImportacion")) > 0D
                ped.Rows.Add(row)
            Next
            Return ped
        End Function

        ''' <summary>The imports of the month and their VAT lines, related by Clave (relation IVASCE).</summary>
        Public Function GetComercioExterior(ByVal Year As Integer, ByVal Month As Integer, ByVal Tipo As String) As DataSet
            Dim ds As New DataSet
            ' Built by two separate calls, so the 510 and 557 records are read twice.
            Dim ped = GetReportePartidasPedimentos(Year, Month, "PEDIMENTOS")
            Dim iva = GetReportePartidasPedimentos(Year, Month, "IVA")
            ds.Tables.Add(ped)
            ds.Tables.Add(iva)
            ' The relation is created without constraints, so VAT lines whose Clave has no invoice
            ' row can stay in the set.
            ds.Relations.Add(New DataRelation("IVASCE", ped.Columns("Clave"), iva.Columns("Clave"), False))
            Return ds
        End Function

        ''' <summary>The record type of a data stage file: the three digits that end its name ("3429160_505.asc" gives "505").</summary>
        Private Shared Function RecordType(ByVal FileName As String) As String
            ' Takes the last three digits of the name without its extension. A name that does not
            ' end in three digits gives "", and LoadFiles skips that file.
            Dim m = System.Text.RegularExpressions.Regex.Match(Path.GetFileNameWithoutExtension(FileName), "(\d{3})$")
            Return If(m.Success, m.Groups(1).Value, "")
        End Function

        ''' <summary>Lists the data stage files (*.asc) under the folder and sends them as UPDATEFILES (No, Directorio, FilePath, FileName, Type, Status).</summary>
        Public Sub LoadFiles(ByVal Folder As String)
            Try
                Fire("LOAD")
                Fire("SHOWSPLASH", "Por favor, espere un momento...", "Buscando archivos")
                Dim dt As New DataTable("Files")
                dt.Columns.Add("No", GetType(Integer))
                For Each c In {"Directorio", "FilePath", "FileName", "Type", "Status"}
                    dt.Columns.Add(c, GetType(String))
                Next
                ' Searches subfolders too, and sorts by full path so the numbering in No is
                ' repeatable.
                For Each f In Directory.GetFiles(Folder, "*.asc", SearchOption.AllDirectories).OrderBy(Function(x) x)
                    Dim tipo = RecordType(f)
                    If tipo = "" Then Continue For
                    dt.Rows.Add(dt.Rows.Count + 1, Path.GetDirectoryName(f), f, Path.GetFileName(f), tipo, "Pendiente")
                Next
                ' FINISHED carries a message only when nothing was found. UPDATEFILES then sends
                ' the table, even when it is empty.
                Fire("FINISHED", If(dt.Rows.Count = 0, "No se encontraron archivos del data stage (*.asc)", Nothing))
                Fire("UPDATEFILES", Table:=dt)
            Catch ex As Exception
                ' On failure, first an ERROR event with no text, then a second ERROR event with
                ' the message in MssgError.
                Fire("ERROR")
                If Callback IsNot Nothing Then Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("LoadFiles: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>The records of a data stage file: the first line names the fields, fields are separated by "|". Max below 0 reads all.</summary>
        Public Function LoadDataFiles(ByVal FilePath As String, ByVal Type As String, ByVal Max As Integer) As DataTable
            Dim dt As New DataTable(DataStageTable(Type))
            ' Reads the file with the system's default code page (Encoding.Default).
            Dim lines = File.ReadAllLines(FilePath, System.Text.Encoding.Default)
            If lines.Length = 0 Then Return dt
            For Each c In lines(0).Split("|"c)
                Dim name = c.Trim()
                ' A blank or repeated header name becomes "Campo" plus its position, so a third
                ' header that repeats the first becomes Campo3.
                If name = "" OrElse dt.Columns.Contains(name) Then name = "Campo" & (dt.Columns.Count + 1)
                dt.Columns.Add(name, GetType(String))
            Next
            For i = 1 To lines.Length - 1
                ' Max counts the data rows kept: 0 returns only the columns, and any negative
                ' value reads every line.
                If Max >= 0 AndAlso dt.Rows.Count >= Max Then Exit For
                If String.IsNullOrWhiteSpace(lines(i)) Then Continue For
                Dim v = lines(i).Split("|"c)
                ' Fields beyond the header's count are dropped, and a line with fewer fields
                ' leaves the remaining columns DBNull.
                dt.Rows.Add(v.Take(dt.Columns.Count).Cast(Of Object).ToArray())
            Next
            Return dt
        End Function

        ''' <summary>Imports each listed file into its record table (DIOT_DS + type), replacing the imports it holds; each row's status is sent as UPDATEROW.</summary>
        Public Sub ImportFiles(ByVal Files As DataTable)
            Dim d = Db()
            For i = 0 To Files.Rows.Count - 1
                Dim status As String
                Try
                    Fire("SHOWSPLASH", "Por favor, espere un momento...", String.Format("Importando archivo {0} de {1}", i + 1, Files.Rows.Count))
                    Dim tipo = CStr(Files.Rows(i)("Type"))
                    Dim data = LoadDataFiles(CStr(Files.Rows(i)("FilePath")), tipo, -1)
                    Dim table = DataStageTable(tipo)
                    ' The table is created from the first file of its type, with every column
                    ' NVARCHAR(500) plus an identity NUM_DOC. Later files of that type must use
                    ' the same column names.
                    If CInt(d.ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @t", {"@t"}, {table})) = 0 Then
                        d.ExecuteNonQuery(String.Format("CREATE TABLE {0} (NUM_DOC INT IDENTITY(1,1) PRIMARY KEY, {1})", table, String.Join(", ", data.Columns.Cast(Of DataColumn).Select(Function(c) String.Format("[{0}] NVARCHAR(500)", c.ColumnName)))))
                    End If
                    ' Re-importing replaces data: the rows of each pedimento in the file are
                    ' deleted first, so loading a file twice does not double its imports. A file
                    ' without a Pedimento column only appends.
                    If data.Columns.Contains("Pedimento") Then
                        For Each p In data.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r("Pedimento"))).Distinct()
                            d.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE Pedimento = @p", table), {"@p"}, {p})
                        Next
                    End If
                    Dim cols = data.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray()
                    ' Parameters are named by position: @p0, @p1 and so on.
                    Dim names = cols.Select(Function(c, k) "@p" & k).ToArray()
                    Dim sql = String.Format("INSERT INTO {0} ({1}) VALUES ({2})", table, String.Join(", ", cols.Select(Function(c) "[" & c & "]")), String.Join(", ", names))
                    For Each r As DataRow In data.Rows
                        ' DBNull becomes "", which covers the short lines from LoadDataFiles. Each
                        ' row is a separate statement with no transaction.
                        d.ExecuteNonQuery(sql, names, r.ItemArray.Select(Function(v) If(IsDBNull(v), "", v)).ToArray())
                    Next
                    status = String.Format("Importado ({0} registros)", data.Rows.Count)
                Catch ex As Exception
                    ' A failing file only reports its error in its own row, and the loop goes on
                    ' with the next file. Rows written before the failure stay in the table.
                    status = String.Format("Error: {0}", ex.Message)
                End Try
                ' IntValue carries the row's index so the screen can update that row.
                Fire("UPDATEROW", status, IntValue:=i)
            Next
            Fire("FINISHED", "Proceso finalizado")
        End Sub

#End Region

#Region "Cuentas"

        ''' <summary>The default books that keep an accounting account (CveCtaContable, DescCtaContable) for each client, supplier, worker and product.</summary>
        Private Shared ReadOnly BooksConCuenta As String() = {"eClient", "eSupplier", "eEmployee", "eProduct", "eProductSupplier", "eProductTrabajador"}

        ''' <summary>The chart of accounts: each account given in the default books (BooksConCuenta) once, by number: Cuenta, Nivel (its parent account), NumeroCuenta, Descripcion, CodigoAgrupador (kept by no book, empty).</summary>
        Public Function getCatalogoCuentas(ByVal Origen As String) As DataTable
            Dim dt As New DataTable("Cuentas")
            For Each c In {"Cuenta", "Nivel", "NumeroCuenta", "Descripcion", "CodigoAgrupador"}
                dt.Columns.Add(c, GetType(String))
            Next
            Dim maestra = New CLS_MAESTRA With {.ConnectionString = Db().ConnectionString}
            ' Accounts are sorted ordinally by character code. The first description found wins,
            ' following the order of BooksConCuenta.
            Dim descripciones As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
            For Each book In BooksConCuenta
                Dim t = maestra.GetHeaderTableName(book)
                If String.IsNullOrEmpty(t) Then Continue For
                For Each r As DataRow In Db().ExecuteDatatable(String.Format("SELECT CveCtaContable, DescCtaContable FROM {0} WHERE NUM_DOC > 0 AND CveCtaContable <> ''", t)).Rows
                    Dim cuenta = Convert.ToString(r(0)).Trim()
                    If cuenta <> "" AndAlso Not descripciones.ContainsKey(cuenta) Then descripciones(cuenta) = Convert.ToString(r(1))
                Next
            Next
            Dim cuentas = descripciones.Keys.ToList()
            For Each cuenta In cuentas
                ' The parent is the longest other account that is a text prefix: among 201, 201.01
                ' and 201.01.001, the last gets 201.01. An account with no prefix gets "".
                Dim padre = cuentas.Where(Function(c) c <> cuenta AndAlso cuenta.StartsWith(c)).OrderByDescending(Function(c) c.Length).FirstOrDefault()
                dt.Rows.Add(cuenta, If(padre, ""), cuenta, descripciones(cuenta), "")
            Next
            Return dt
        End Function

#End Region

    End Class

End Namespace
