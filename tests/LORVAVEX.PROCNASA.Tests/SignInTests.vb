Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.Classes
Imports Xunit

''' <summary>Sign-in and permissions against the users database that database/10_procnasa.sql loads.</summary>
Public Class SignInTests

    Public Sub New()
        [GLOBAL].CONFIG = New CLS_Config99 With {.CONN_STRING_PASS = StandInConnection("Pass")}
    End Sub

    <Fact>
    Public Sub DemoUser_SignsInWithItsPassword()
        Assert.True(CLS_USUARIO.ExistUsuario_("demo", "demo"))
        Dim user = CLS_USUARIO.GetUsuaurioByLogin_("demo")
        Assert.Equal("demo", user.Login)
        Assert.Equal("DEM", user.Iniciales)
        Assert.Equal(2, user.GroupId)
        Assert.Equal(3, user.Puesto)
    End Sub

    <Fact>
    Public Sub WrongPasswordOrUnknownLogin_IsRefused()
        Assert.False(CLS_USUARIO.ExistUsuario_("demo", "DEMO"))
        Assert.False(CLS_USUARIO.ExistUsuario_("demo", ""))
        Assert.False(CLS_USUARIO.ExistUsuario_("demo", "demo' OR '1'='1"))
        Assert.False(CLS_USUARIO.ExistUsuario_("nobody", "demo"))
        Assert.Null(CLS_USUARIO.GetUsuaurioByLogin_("nobody"))
    End Sub

    <Fact>
    Public Sub Permissions_AreThoseGrantedToTheUserOverThatSystem()
        Dim zalrevik = CLS_PERMISOS.GetPermisos_("demo", "Zalrevik")
        Assert.True(zalrevik(2))
        Assert.True(zalrevik.Item(4))
        Assert.False(zalrevik(99))
        Dim other = CLS_PERMISOS.GetPermisos_("nobody", "Zalrevik")
        Assert.False(other(2))
    End Sub

End Class
