Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The vouchers placed in the groups of option GAT.</summary>
    Public Class CLS_GruposComprobantesBAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_GruposDAL
            Return New CLS_GruposDAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>The vouchers of a group, or Nothing when it has none.</summary>
        Public Function GetEntityObjectByGroupId(ByVal GroupId As Integer) As List(Of CLS_GruposComprobantesInfo)
            Dim list = Dal().GetComprobantes("GruposNombreId = @g", {"@g"}, {GroupId})
            Return If(list.Count = 0, Nothing, list)
        End Function

        ''' <summary>Places the voucher in its group; returns the record's number.</summary>
        Public Function Save(ByVal Info As CLS_GruposComprobantesInfo) As Integer
            Info.Id = Dal().InsertComprobante(Info)
            Return Info.Id
        End Function

        ''' <summary>Takes the record with that number out of its group.</summary>
        Public Function Delete(ByVal Id As Integer) As Integer
            Return Dal().Delete(CLS_GruposDAL.ComprobantesBook, "NUM_DOC = @id", {"@id"}, {Id})
        End Function

        ''' <summary>Takes the voucher (gMaestra number) out of the group.</summary>
        Public Function Delete(ByVal gMaestraId As Integer, ByVal GroupId As Integer) As Integer
            Return Dal().Delete(CLS_GruposDAL.ComprobantesBook, "gMaestraId = @m AND GruposNombreId = @g", {"@m", "@g"}, {gMaestraId, GroupId})
        End Function

        ''' <summary>The grouped vouchers of a month (its name) and year, for the groups list.</summary>
        Public Function GetGruposInfoDt(ByVal Mes As String, ByVal Anio As Integer) As DataTable
            Return Dal().GetGruposInfoDt(Mes, Anio)
        End Function

    End Class

End Namespace
