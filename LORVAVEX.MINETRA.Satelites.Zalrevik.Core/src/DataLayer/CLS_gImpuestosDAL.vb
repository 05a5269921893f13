Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace DataLayer

    ''' <summary>
    ''' The taxes of the vouchers: transferred (gTraslados) and withheld (gRetenciones). The factor column of gTraslados
    ''' is named "Tipo Factor", as the screens' filters name it.
    ''' </summary>
    Public Class CLS_gImpuestosDAL
        Inherits CLS_BaseDataObject

        Public Const TrasladosBook As String = "gTraslados"
        Public Const RetencionesBook As String = "gRetenciones"
        ''' <summary>
        ''' The brackets let the spaced name stand as a column in SQL when SaveTraslado writes it,
        ''' while reading uses r("Tipo Factor") without them because DataRow column names carry
        ''' none.
        ''' </summary>
        Public Const TipoFactorColumn As String = "[Tipo Factor]"

        ''' <summary>
        ''' The filter is wrapped in parentheses after NUM_DOC &gt; 0. For example "IdComprobante =
        ''' 5 OR IdComprobante = 6" gives "WHERE NUM_DOC &gt; 0 AND (IdComprobante = 5 OR
        ''' IdComprobante = 6)", so an OR cannot bring back rows with NUM_DOC 0 or below. A blank or
        ''' Nothing filter returns every such row.
        ''' </summary>
        Private Function Rows(ByVal Book As String, ByVal Filter As String) As DataTable
            Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(Book)
            Return ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0{1} ORDER BY NUM_DOC", table, If(String.IsNullOrWhiteSpace(Filter), "", " AND (" & Filter & ")")))
        End Function

        ''' <summary>
        ''' A null amount or link reads as 0 instead of throwing. Any other value must convert to
        ''' Double.
        ''' </summary>
        Private Shared Function Num(ByVal v As Object) As Double
            Return If(IsDBNull(v), 0, CDbl(v))
        End Function

        ''' <summary>The transferred taxes matching the condition the caller writes (SQL over the book's columns).</summary>
        Public Function GetTraslados(ByVal Filter As String) As List(Of CLS_gTrasladosInfo)
            ' The two link columns pass through Num and then CInt, so a null IdComprobante or
            ' OperacionId comes back as 0, not as an error.
            Return Rows(TrasladosBook, Filter).Rows.Cast(Of DataRow).Select(Function(r) New CLS_gTrasladosInfo With {
                .Id = CInt(r("NUM_DOC")), .IdComprobante = CInt(Num(r("IdComprobante"))), .OperacionId = CInt(Num(r("OperacionId"))),
                .Clave_Impuesto = r("Clave_Impuesto").ToString, .impuesto = r("impuesto").ToString, .TipoFactor = r("Tipo Factor").ToString,
                .tasa = Num(r("tasa")), .importe = Num(r("importe"))}).ToList()
        End Function

        ''' <summary>
        ''' Same mapping as GetTraslados, but withheld taxes have no factor or rate columns.
        ''' </summary>
        Public Function GetRetenciones(ByVal Filter As String) As List(Of CLS_gRetencionesInfo)
            Return Rows(RetencionesBook, Filter).Rows.Cast(Of DataRow).Select(Function(r) New CLS_gRetencionesInfo With {
                .Id = CInt(r("NUM_DOC")), .IdComprobante = CInt(Num(r("IdComprobante"))), .OperacionId = CInt(Num(r("OperacionId"))),
                .Clave_Impuesto = r("Clave_Impuesto").ToString, .impuesto = r("impuesto").ToString, .importe = Num(r("importe"))}).ToList()
        End Function

        ''' <summary>
        ''' Saves one transferred tax, inserting or updating by Info.Id, and returns its record
        ''' number.
        ''' </summary>
        Public Function SaveTraslado(ByVal Info As CLS_gTrasladosInfo) As Integer
            Dim n = ModEnums.FieldType.Numeric, t = ModEnums.FieldType.String
            Dim values As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("IdComprobante", Info.IdComprobante, n), New CLS_FieldValues("OperacionId", Info.OperacionId, n),
                New CLS_FieldValues("Clave_Impuesto", Info.Clave_Impuesto, t), New CLS_FieldValues("impuesto", Info.impuesto, t),
                New CLS_FieldValues(TipoFactorColumn, Info.TipoFactor, t), New CLS_FieldValues("tasa", Info.tasa, n), New CLS_FieldValues("importe", Info.importe, n)}
            ' An Id of 0 or below means the tax is not stored yet. Any positive Id is taken as an
            ' existing NUM_DOC and overwritten.
            If Info.Id > 0 Then
                Functions.UpdateinBook(TrasladosBook, values, Nothing, Info.Id, ConnectionString)
            Else
                ' The new number is written back into Info, so a second SaveTraslado with the same
                ' object updates that record instead of adding another.
                Info.Id = Functions.InsertinBook(TrasladosBook, values, Nothing, ConnectionString)
            End If
            Return Info.Id
        End Function

        ''' <summary>
        ''' Follows the same insert-or-update rule as SaveTraslado, and also writes the new number
        ''' back into Info.Id.
        ''' </summary>
        Public Function SaveRetencion(ByVal Info As CLS_gRetencionesInfo) As Integer
            Dim n = ModEnums.FieldType.Numeric, t = ModEnums.FieldType.String
            Dim values As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("IdComprobante", Info.IdComprobante, n), New CLS_FieldValues("OperacionId", Info.OperacionId, n),
                New CLS_FieldValues("Clave_Impuesto", Info.Clave_Impuesto, t), New CLS_FieldValues("impuesto", Info.impuesto, t),
                New CLS_FieldValues("importe", Info.importe, n)}
            If Info.Id > 0 Then
                Functions.UpdateinBook(RetencionesBook, values, Nothing, Info.Id, ConnectionString)
            Else
                Info.Id = Functions.InsertinBook(RetencionesBook, values, Nothing, ConnectionString)
            End If
            Return Info.Id
        End Function

    End Class

End Namespace
