Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
    ''' <summary>
    ''' Exports the payment receipts (CFDI with the Pagos complement) of an issuer to Excel in
    ''' "lineal" form: one row per paid document (DoctoRelacionado) with the payment's data beside it.
    ''' </summary>
    Public Class CLS_InvoicesPagos

        ''' <summary>
        ''' The order of these names must match the order of the values passed to Table.Rows.Add in
        ''' GetPagosLineal. Columns added by name alone are String columns, so every value,
        ''' FechaFacturacion included, is stored as text.
        ''' </summary>
        Private Shared ReadOnly Columns As String() = {"UUID", "Serie", "Folio", "Fecha", "RFCEmisor", "RazonSocialEmisor", "RFCReceptor", "RazonSocialReceptor",
                                                       "FechaPago", "FormaDePagoP", "MonedaP", "Monto", "IdDocumento", "SerieDR", "FolioDR", "MonedaDR",
                                                       "NumParcialidad", "ImpSaldoAnt", "ImpPagado", "ImpSaldoInsoluto"}

        ''' <summary>
        ''' The receipts issued by RFCEMISOR up to FechaHasta (inclusive), saved where the user chooses.
        ''' </summary>
        Public Sub ExportToExcelLinealZalrevik(ByVal FechaHasta As Date, ByVal RFCEMISOR As String)
            Dim Table As DataTable = GetPagosLineal(FechaHasta, RFCEMISOR)
            If Table.Rows.Count = 0 Then
                MessageBox.Show("No se encontraron comprobantes de pago para exportar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Using Dialog As New SaveFileDialog
                Dialog.Filter = "Excel (*.xlsx)|*.xlsx"
                ' With the yyyyMMdd format, the date part of the suggested name is eight digits
                ' with no separators.
                Dialog.FileName = String.Format("Pagos_{0}_{1:yyyyMMdd}.xlsx", RFCEMISOR, FechaHasta)
                If Dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                ' The grid control is never shown. It exists only so the table can be written with
                ' ExportToXlsx, and it is disposed right after.
                Using Grid As New DevExpress.XtraGrid.GridControl
                    Grid.MainView = New DevExpress.XtraGrid.Views.Grid.GridView(Grid)
                    Grid.DataSource = Table
                    Grid.ExportToXlsx(Dialog.FileName)
                End Using
                MessageBox.Show(String.Format("Archivo guardado en: {0}", Dialog.FileName), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Using
        End Sub

        ''' <summary>One row per DoctoRelacionado of every Pago in the issuer's receipts up to the date.</summary>
        Public Function GetPagosLineal(ByVal FechaHasta As Date, ByVal RFCEMISOR As String) As DataTable
            Dim Table As New DataTable("Pagos")
            For Each Name As String In Columns
                Table.Columns.Add(Name)
            Next
            Dim Bal As New CLS_gMaestraBAL
            ' Every receipt is loaded, and the issuer and date filter is applied here in memory.
            For Each Info As CLS_gMaestraInfo In Bal.GetEntityObjects()
                ' The RFC is compared ignoring case. Comparing only the Date parts ignores the
                ' time, so a receipt billed late on FechaHasta is still included.
                If Not String.Equals(Info.RFCEmisor, RFCEMISOR, StringComparison.OrdinalIgnoreCase) OrElse Info.FechaFacturacion.Date > FechaHasta.Date Then Continue For
                ' The stored XML is used when present. Otherwise the XML is fetched by UUID.
                Dim Xml As String = If(String.IsNullOrEmpty(Info.XML), Bal.GetGenericXML(Info.uuid), Info.XML)
                If String.IsNullOrWhiteSpace(Xml) Then Continue For
                Dim Document As XDocument
                Try
                    Document = XDocument.Parse(Xml.Trim())
                Catch ex As Exception
                    ' A receipt whose XML does not parse is skipped with no message, so it adds no
                    ' rows.
                    Continue For
                End Try
                ' Matching on LocalName ignores namespaces, and Descendants searches the whole
                ' document. DoctoRelacionado must be a direct child of Pago. A receipt with two
                ' Pago elements holding three DoctoRelacionado each gives six rows, all repeating
                ' the receipt's first eight values.
                For Each Pago As XElement In Document.Descendants().Where(Function(x) x.Name.LocalName = "Pago")
                    For Each Docto As XElement In Pago.Elements().Where(Function(x) x.Name.LocalName = "DoctoRelacionado")
                        Table.Rows.Add(Info.uuid, Info.Serie, Info.Folio, Info.FechaFacturacion, Info.RFCEmisor, Info.RazonSocialEmisor, Info.RFCReceptor, Info.RazonSocialReceptor,
                                       Att(Pago, "FechaPago"), Att(Pago, "FormaDePagoP"), Att(Pago, "MonedaP"), Att(Pago, "Monto"),
                                       Att(Docto, "IdDocumento"), Att(Docto, "Serie"), Att(Docto, "Folio"), Att(Docto, "MonedaDR"),
                                       Att(Docto, "NumParcialidad"), Att(Docto, "ImpSaldoAnt"), Att(Docto, "ImpPagado"), Att(Docto, "ImpSaldoInsoluto"))
                    Next
                Next
            Next
            Return Table
        End Function

        ''' <summary>
        ''' A missing attribute yields an empty string rather than Nothing, so absent optional
        ''' attributes become empty cells. The name carries no namespace, so only unqualified
        ''' attributes match.
        ''' </summary>
        Private Shared Function Att(ByVal Element As XElement, ByVal Name As String) As String
            Dim Attribute As XAttribute = Element.Attribute(Name)
            Return If(Attribute Is Nothing, String.Empty, Attribute.Value)
        End Function

    End Class
End Namespace
