Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The configuration of the CFDI-list web service (one record).</summary>
    Public Class CLS_gConfiguracionWS_BAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_gConfiguracionWS_DAL
            Return New CLS_gConfiguracionWS_DAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>The stored configuration; an empty one when none was saved.</summary>
        Public Function GetEntityObject() As CLS_gConfiguracionWS_Info
            Return If(Dal().GetEntityObject(), New CLS_gConfiguracionWS_Info)
        End Function

        ''' <summary>Saves over the stored configuration, or as the first one; returns its Id.</summary>
        Public Function Save(ByVal Info As CLS_gConfiguracionWS_Info) As Integer
            Dim stored = Dal().GetEntityObject()
            If stored Is Nothing Then
                Info.Id = Dal().Insert(Info)
            Else
                Info.Id = stored.Id
                Dal().Update(Info)
            End If
            Return Info.Id
        End Function

    End Class

End Namespace
