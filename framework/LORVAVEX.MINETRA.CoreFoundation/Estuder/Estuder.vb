Namespace Estuder.EntityObjects

    ''' <summary>The system configuration of a user (or the general one): look and the mail/proxy service settings.</summary>
    Public Class CLS_EstuderConfigurationInfo
        Public Property Login As String
        Public Property CultureFormat As String
        Public Property Theme As String
        Public Property SmtpServer As String
        Public Property SmtpPort As Integer
        Public Property IsProxy As Boolean
        Public Property ProxyServer As String
        Public Property ProxyLogin As String
        Public Property ProxyPass As String
    End Class

End Namespace

Namespace Estuder.DataLayer

    ''' <summary>CONFIG99 of the Estuder database: one row a user, the row with an empty LOGIN is the general one.</summary>
    Public Class CLS_CONFIG99

        Public Property ConnectionString As String

        Public Sub New()
            If PROCNASA.GLOBAL.CONFIG IsNot Nothing Then ConnectionString = PROCNASA.GLOBAL.CONFIG.EstuderConnectionString
        End Sub

        ''' <summary>The configuration of the user, else the general one; Nothing when neither is stored.</summary>
        Public Function GetConfig(ByVal Login As String) As EntityObjects.CLS_EstuderConfigurationInfo
            Dim dt = DB.Table(ConnectionString, "SELECT * FROM CONFIG99 WHERE LOGIN = @l OR LOGIN = '' ORDER BY LOGIN DESC", DB.P("@l", If(Login, String.Empty)))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r = dt.Rows(0)
            Return New EntityObjects.CLS_EstuderConfigurationInfo With {.Login = DB.Str(r("LOGIN")), .CultureFormat = DB.Str(r("CULTUREFORMAT")), .Theme = DB.Str(r("THEME")),
                .SmtpServer = DB.Str(r("SMTPSERVER")), .SmtpPort = DB.Int(r("SMTPPORT")), .IsProxy = DB.Bool(r("ISPROXY")), .ProxyServer = DB.Str(r("PROXYSERVER")),
                .ProxyLogin = DB.Str(r("PROXYLOGIN")), .ProxyPass = DB.Str(r("PROXYPASS"))}
        End Function

    End Class

End Namespace

Namespace Estuder.BusinessLayer

    ''' <summary>The configuration of the signed-in user (the general one without a user).</summary>
    Public Class CLS_ClientConfiguration
        Private ReadOnly Data As New DataLayer.CLS_CONFIG99

        Public Property ConnectionString As String
            Get
                Return Data.ConnectionString
            End Get
            Set(value As String)
                Data.ConnectionString = value
            End Set
        End Property

        Public Function GetConfig() As EntityObjects.CLS_EstuderConfigurationInfo
            Dim user = PROCNASA.GLOBAL.gUsuario
            Return Data.GetConfig(If(user Is Nothing, String.Empty, user.Login))
        End Function
    End Class

End Namespace
