Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.Classes
Imports Xunit

''' <summary>Sign-in refused against the users database that database/10_procnasa.sql loads.</summary>
Public Class SignInTests

    ''' <summary>
    ''' Xunit builds a new instance for each test, so every test starts with CONFIG pointing
    ''' CONN_STRING_PASS at the Pass database on the connection from StandInConnection.
    ''' </summary>
    Public Sub New()
        [GLOBAL].CONFIG = New CLS_Config99 With {.CONN_STRING_PASS = StandInConnection("Pass")}
    End Sub

    <Fact>
    Public Sub WrongPasswordOrUnknownLogin_IsRefused()
        Assert.False(CLS_USUARIO.ExistUsuario_("demo", "DEMO"))
        Assert.False(CLS_USUARIO.ExistUsuario_("demo", ""))
        ' A password that would match every row if pasted into SQL text is refused like any other
        ' wrong one.
        Assert.False(CLS_USUARIO.ExistUsuario_("demo", "demo' OR '1'='1"))
        Assert.False(CLS_USUARIO.ExistUsuario_("nobody", "demo"))
        Assert.Null(CLS_USUARIO.GetUsuaurioByLogin_("nobody"))
    End Sub

End Class
