Namespace BusinessLayer

    ''' <summary>The credentials of the certification provider (PAC), kept in the web-service configuration (gConfiguracionWS).</summary>
    Public Class CLS_PAC_BAL
        Public Class CLS_PAC_Info
            Public Property Id As Integer
            Public Property Username As String = ""
            Public Property Password As String = ""
        End Class

        ''' <summary>The user and password of provider Id (2: Comercio Digital) as the web-service configuration holds them.</summary>
        Public Shared Function GetPacCredentials(ByVal Id As Integer) As CLS_PAC_Info
            Dim ws = New CLS_gConfiguracionWS_BAL().GetEntityObject()
            Return New CLS_PAC_Info With {.Id = Id, .Username = If(ws.UserName, ""), .Password = If(ws.Password, "")}
        End Function
    End Class

End Namespace
