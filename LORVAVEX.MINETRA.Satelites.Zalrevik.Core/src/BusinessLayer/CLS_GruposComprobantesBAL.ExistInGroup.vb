Namespace BusinessLayer

    Partial Public Class CLS_GruposComprobantesBAL
        ''' <summary>True when the voucher (UUID) is already in group GroupId.</summary>
        Public Function ExistInGroup(ByVal UUID As String, ByVal GroupId As Integer) As Boolean
            Return Dal().GetComprobantes("UUID = @u AND GruposNombreId = @g", {"@u", "@g"}, {UUID, GroupId}).Count > 0
        End Function
    End Class

End Namespace
