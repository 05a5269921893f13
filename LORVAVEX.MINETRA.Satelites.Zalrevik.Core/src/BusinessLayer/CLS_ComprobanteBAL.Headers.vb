Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The gComprobante headers as the invoice imports keep them.</summary>
    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>The header of the gMaestra record IdgMaestra, or Nothing.</summary>
        Public Function GetEntityObject(ByVal IdgMaestra As Integer) As CLS_gComprobanteInfo
            Return New CLS_gComprobanteBAL().GetEntityObject(IdgMaestra)
        End Function

        ''' <summary>Saves the header a pre-invoice layout import built; returns its record number.</summary>
        Public Function SaveLayoutPreFacturas(ByVal Info As CLS_gComprobanteInfo) As Integer
            Return New CLS_gComprobanteBAL().SaveLayout(Info)
        End Function

    End Class

End Namespace
