Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The fuel account statement of a voucher (EstadoDeCuentaCombustible book).</summary>
    Public Class CLS_EstadoDeCuentaCombustibleBAL
        Public Function Save(ByVal Info As CLS_EstadoDeCuentaCombustibleInfo) As Integer
            Info.Id = InsertObject("EstadoDeCuentaCombustible", Info, Nothing)
            Return Info.Id
        End Function
    End Class

End Namespace
