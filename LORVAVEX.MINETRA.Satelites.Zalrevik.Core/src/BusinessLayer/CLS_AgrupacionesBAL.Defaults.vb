Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_AgrupacionesBAL
        ''' <summary>The unclassified group of every origin and voucher type (where the import files a voucher).</summary>
        Public Function GetAgreupacionesDefault() As List(Of CLS_AgrupacionesInfo)
            Return Dal().GetList("Nombre = @n", {"@n"}, {CLS_AgrupacionesInfo.SinClasificar})
        End Function
    End Class

End Namespace
