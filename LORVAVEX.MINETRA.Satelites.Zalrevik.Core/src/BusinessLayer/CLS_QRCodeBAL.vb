Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace BusinessLayer

    ''' <summary>The QR code data (the SAT verification text) of a voucher, kept while a print format that shows it runs.</summary>
    Public Class CLS_QRCodeBAL
        Public Const BookName As String = "gCodigoQR"

        Public Property ConnectionString As String

        Private Function Table() As String
            Return New CoreFoundation.eBook.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        End Function

        ''' <summary>
        ''' The SAT verification text of a voucher: for 3.3 the verification address with id, re, rr, tt and the last 8 characters
        ''' of the seal; for earlier versions ?re=…&amp;rr=…&amp;tt=…&amp;id=… with the total in 17 digits.
        ''' </summary>
        Public Shared Function Cadena(ByVal Total As Double, ByVal Version As String, ByVal Sello As String, ByVal RFCEmisor As String, ByVal RFCReceptor As String, ByVal UUID As String) As String
            Dim inv = Globalization.CultureInfo.InvariantCulture
            If Version = "3.3" Then
                Dim fe = If(Sello, "")
                fe = If(fe.Length > 8, fe.Substring(fe.Length - 8), fe)
                Return String.Format("https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id={0}&re={1}&rr={2}&tt={3}&fe={4}", UUID, RFCEmisor, RFCReceptor, Total.ToString("0.######", inv), fe)
            End If
            Return String.Format("?re={0}&rr={1}&tt={2}&id={3}", RFCEmisor, RFCReceptor, Total.ToString("0000000000.000000", inv), UUID)
        End Function

        ''' <summary>Keeps the QR text of the voucher IdgMaestra under the print object ObjectId (the total in MXN when it has an exchange rate and Tipo 1).</summary>
        Public Function BuildAndInsertQRCode(ByVal ObjectId As Integer, ByVal IdgMaestra As Integer, ByVal Total As Double, ByVal TipoCambio As Double, ByVal Version As String,
                                             ByVal Sello As String, ByVal RFCEmisor As String, ByVal RFCReceptor As String, ByVal UUID As String, Optional ByVal Tipo As Integer = 2) As Integer
            Dim monto = If(Tipo = 1 AndAlso TipoCambio > 0, Total * TipoCambio, Total)
            DeleteQRCode(ObjectId, IdgMaestra.ToString)
            Return Functions.InsertinBook(BookName, New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("ObjectId", ObjectId, ModEnums.FieldType.Numeric), New CLS_FieldValues("IdgMaestra", IdgMaestra, ModEnums.FieldType.Numeric),
                New CLS_FieldValues("Cadena", Cadena(monto, Version, Sello, RFCEmisor, RFCReceptor, UUID), ModEnums.FieldType.String)}, Nothing, ConnectionString)
        End Function

        ''' <summary>Takes out the QR texts of the print object for the vouchers (one record number or several, comma separated).</summary>
        Public Function DeleteQRCode(ByVal ObjectId As Integer, ByVal Ids As String) As Integer
            Dim list = If(Ids, "").Split(","c).Select(Function(x) x.Trim).Where(Function(x) IsNumeric(x)).Select(Function(x) CInt(x)).ToList()
            Dim count As Integer = 0
            Dim db As New CLS_BaseDataObject With {.ConnectionString = ConnectionString}
            For Each id In list
                count += db.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE ObjectId = @o AND IdgMaestra = @i", Table()), {"@o", "@i"}, {ObjectId, id})
            Next
            Return count
        End Function
    End Class

End Namespace
