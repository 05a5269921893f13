Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The food-voucher complement (ValesDeDespensa book, its lines as the detail).</summary>
    Public Class CLS_ValesDeDespensa_BAL
        ''' <summary>
        ''' Writes the complement header and one detail line per entry of Detalle in a single
        ''' InsertinBook call. It then stores the new record number in Info.Id and returns it.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_ValesDeDespensa_Info) As Integer
            Dim values As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("UUID", Info.UUID), New CLS_FieldValues("version", Info.version, ModEnums.FieldType.Numeric),
                New CLS_FieldValues("tipoOperacion", Info.tipoOperacion), New CLS_FieldValues("registroPatronal", Info.registroPatronal),
                New CLS_FieldValues("numeroDeCuenta", Info.numeroDeCuenta), New CLS_FieldValues("total", Info.total, ModEnums.FieldType.Numeric)}
            ' A date left at Date.MinValue is written as Nothing instead of a year-1 date. Any
            ' other date goes in the sortable form, e.g. 2018-03-01T00:00:00.
            Dim detail = Info.Detalle.Select(Function(d) New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("identificador", d.identificador), New CLS_FieldValues("fecha", If(d.fecha = Date.MinValue, Nothing, d.fecha.ToString("s"))),
                New CLS_FieldValues("rfc", d.rfc), New CLS_FieldValues("curp", d.curp), New CLS_FieldValues("nombre", d.nombre),
                New CLS_FieldValues("numSeguridadSocial", d.numSeguridadSocial), New CLS_FieldValues("importe", d.importe, ModEnums.FieldType.Numeric)}).ToList()
            ' Nothing is passed as the connection string. Only the fields given a FieldType are
            ' marked numeric; the text fields are passed without a type.
            Info.Id = Functions.InsertinBook("ValesDeDespensa", values, detail, Nothing)
            Return Info.Id
        End Function
    End Class

End Namespace
