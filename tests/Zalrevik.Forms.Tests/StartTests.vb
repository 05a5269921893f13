Imports System.Collections.ObjectModel
Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports LORVAVEX.PROCNASA
Imports Microsoft.VisualBasic.ApplicationServices
Imports Xunit

''' <summary>The start path: My.Application's Startup signs in with the command line's login and password; an unknown option is reported.</summary>
Public Class StartTests

    <Fact>
    Public Sub Startup_SignsInTheCommandLineUser_AndAnUnknownOptionIsReported()
        StartProgram("FormsStart", Verify:=False)
        ' Startup itself (the settings already loaded are kept): with "login password" and no option it signs in and
        ' goes on to the main window (no End).
        Dim appType As Type = GetType(CLS_ConfiguracionInfo).Assembly.GetType("LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.My.MyApplication", True)
        Dim app As Object = Activator.CreateInstance(appType, True)
        Dim startup As MethodInfo = appType.GetMethod("MyApplication_Startup", BindingFlags.Instance Or BindingFlags.NonPublic)
        [GLOBAL].gUsuario = Nothing
        startup.Invoke(app, {app, New StartupEventArgs(New ReadOnlyCollection(Of String)({"demo", "demo"}))})
        Assert.NotNull([GLOBAL].gUsuario)
        Assert.Equal("demo", [GLOBAL].gUsuario.Login)
        Assert.Equal("Zalrevik", [GLOBAL].SateliteProductName)
        Assert.EndsWith("ZalrevikTMP" & IO.Path.DirectorySeparatorChar, gSystemConfig.TempDirectory.Replace("\", IO.Path.DirectorySeparatorChar))

        ' The option named after them: an unknown code is reported, nothing else opens.
        Dim run = RunOption("NOEXISTE", Parameters:={"a", "b"})
        Assert.Single(run.Seen)
        Assert.Contains("Opción seleccionada no existe", run.Seen(0))
    End Sub

End Class
