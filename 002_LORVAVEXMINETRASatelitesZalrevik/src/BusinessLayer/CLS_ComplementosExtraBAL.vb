Imports System.Xml
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace EntityObjects

    ''' <summary>The status the SAT gives a voucher (the status check of the bulk import).</summary>
    Public Class CLS_EstatusSATInfo
        Public Property UUID As String = ""
        Public Property Estatus As String = ""
        Public Property EsCancelable As String = ""
        Public Property EstatusCancelacion As String = ""
    End Class

    ''' <summary>A voucher an import could not take (gImportFail book).</summary>
    Public Class CLS_gImportFail_Info
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property Serie As String = ""
        Public Property Folio As String = ""
        Public Property Mensaje As String = ""
    End Class

    ''' <summary>The remarks an outside layout import carries for a voucher (gMaestraObservaciones book).</summary>
    Public Class CLS_gMaestraObservaciones_Info
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property Observaciones1 As String = ""
        Public Property Observaciones2 As String = ""
        Public Property Observaciones3 As String = ""
        Public Property Observaciones4 As String = ""
        Public Property Observaciones5 As String = ""
    End Class

End Namespace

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

    ''' <summary>The purchase-order number of the addenda (AddendaNumOrden book).</summary>
    Public Class CLS_AddendaNumOrden_BAL
        Public Function Save(ByVal Info As CLS_AddendaNumOrden_Info) As Integer
            Info.Id = InsertObject("AddendaNumOrden", Info, Nothing)
            Return Info.Id
        End Function
    End Class

    ''' <summary>The food-voucher complement (ValesDeDespensa book, its lines as the detail).</summary>
    Public Class CLS_ValesDeDespensa_BAL
        Public Function Save(ByVal Info As CLS_ValesDeDespensa_Info) As Integer
            Dim values As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("UUID", Info.UUID), New CLS_FieldValues("version", Info.version, ModEnums.FieldType.Numeric),
                New CLS_FieldValues("tipoOperacion", Info.tipoOperacion), New CLS_FieldValues("registroPatronal", Info.registroPatronal),
                New CLS_FieldValues("numeroDeCuenta", Info.numeroDeCuenta), New CLS_FieldValues("total", Info.total, ModEnums.FieldType.Numeric)}
            Dim detail = Info.Detalle.Select(Function(d) New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("identificador", d.identificador), New CLS_FieldValues("fecha", If(d.fecha = Date.MinValue, Nothing, d.fecha.ToString("s"))),
                New CLS_FieldValues("rfc", d.rfc), New CLS_FieldValues("curp", d.curp), New CLS_FieldValues("nombre", d.nombre),
                New CLS_FieldValues("numSeguridadSocial", d.numSeguridadSocial), New CLS_FieldValues("importe", d.importe, ModEnums.FieldType.Numeric)}).ToList()
            Info.Id = Functions.InsertinBook("ValesDeDespensa", values, detail, Nothing)
            Return Info.Id
        End Function
    End Class

    ''' <summary>The fuel account statement of a voucher (EstadoDeCuentaCombustible book).</summary>
    Public Class CLS_EstadoDeCuentaCombustibleBAL
        Public Function Save(ByVal Info As CLS_EstadoDeCuentaCombustibleInfo) As Integer
            Info.Id = InsertObject("EstadoDeCuentaCombustible", Info, Nothing)
            Return Info.Id
        End Function
    End Class

    Partial Public Class CLS_gImportFail_BAL
        ''' <summary>Keeps the voucher the import could not take, with the reason.</summary>
        Public Function Save(ByVal Info As CLS_gImportFail_Info) As Integer
            FailTable()
            Info.Id = InsertObject(FailBookName, Info, Nothing)
            Return Info.Id
        End Function

        ''' <summary>Discards the failures kept for the UUID (it was imported after all), in the transaction.</summary>
        Public Function DeleteByUUID(ByVal UUID As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC > 0 AND UUID = @u", FailTable())
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, {"@u"}, {UUID})
            Return New CLS_BaseDataObject().ExecuteNonQuery(sql, {"@u"}, {UUID})
        End Function
    End Class

    ''' <summary>The remarks of the vouchers an outside layout import brings (gMaestraObservaciones book), one record per UUID.</summary>
    Public Class CLS_gMaestraObservaciones_BAL
        Public Const BookName As String = "gMaestraObservaciones"

        Private Shared Function Table() As String
            Return VerifyHeaderBook(BookName, "Observaciones de comprobantes", {"UUID", "Observaciones1", "Observaciones2", "Observaciones3", "Observaciones4", "Observaciones5"})
        End Function

        ''' <summary>The record of the UUID (0 when it has none yet).</summary>
        Public Function GetObservacionesId(ByVal UUID As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim o = Transaction.ExecuteScalar(String.Format("SELECT MAX(NUM_DOC) FROM {0} WHERE NUM_DOC > 0 AND UUID = @u", Table()), {"@u"}, {UUID})
            Return If(o Is Nothing OrElse IsDBNull(o), 0, CInt(o))
        End Function

        ''' <summary>Saves the remarks: over record Id when it is set, else a new record; returns the record.</summary>
        Public Function Save(ByVal Info As CLS_gMaestraObservaciones_Info, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Table()
            Dim values = {"UUID", "Observaciones1", "Observaciones2", "Observaciones3", "Observaciones4", "Observaciones5"}.
                Select(Function(n) New CLS_FieldValues(n, CallByName(Info, n, CallType.Get))).ToList()
            If Info.Id > 0 Then
                Functions.UpdateinBook(BookName, values, Transaction, Info.Id, Nothing)
            Else
                Info.Id = Functions.InsertinBook(BookName, values, Transaction, Nothing)
            End If
            Return Info.Id
        End Function
    End Class

End Namespace
