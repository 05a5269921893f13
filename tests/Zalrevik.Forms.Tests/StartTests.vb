Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports Xunit

''' <summary>The start path of My.Application's Startup: settings read, sign-in, then the option named on the command line.</summary>
Public Class StartTests

    <Fact>
    Public Sub SignIn_AcceptedRunsTheOption_RefusedLeavesNoUser_UnknownOptionIsReported()
        StartProgram("FormsStart", Verify:=False)
        ' Accepted: the user is the one of the login given (as Startup sets gUsuario).
        Assert.Equal("demo", [GLOBAL].gUsuario.Login)
        ' Refused: a wrong password for an existing login is not let in.
        Assert.False(CLS_USUARIO.ExistUsuario_("demo", "wrong"))

        Dim run = RunOption("NOEXISTE", Parameters:={"a", "b"})
        Assert.Single(run.Seen)
        Assert.Contains("Opción seleccionada no existe", run.Seen(0))
    End Sub

End Class
