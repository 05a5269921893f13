Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The general configuration of Zalrevik (option GAI): one record, kept in its book.</summary>
    Public Class CLS_GeneralConfigBAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_GeneralConfigDAL
            Return New CLS_GeneralConfigDAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>The stored configuration, or Nothing when it was never saved.</summary>
        Public Function GetGeneralConfig() As CLS_GeneralConfigInfo
            Return Dal().GetGeneralConfig()
        End Function

        ''' <summary>
        ''' Saves the configuration: over the stored record when there is one (whatever Id the object
        ''' carries, there is only one configuration), as the first record otherwise. Returns its Id.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_GeneralConfigInfo) As Integer
            Dim stored As CLS_GeneralConfigInfo = Dal().GetGeneralConfig()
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
