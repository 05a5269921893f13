' Runs application startup: sets the module's file locations, stores the product name and version
' in shared global state, loads connection settings when none are present, and checks the database
' connection before anything else. If no user is logged in and command-line arguments are given,
' the first argument selects a stored configuration and, with the second, identifies the user. A
' third argument names a menu option, which runs with any remaining arguments before the process
' ends. Each failure path shows a message box and ends the application.
Imports DevExpress.XtraEditors
Imports LORVAVEX
Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.Satelites.Zalrevik
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                'Cargar ubicacion de archivos del sistema 

                gSystemConfig = New CLS_ConfiguracionInfo With {
                    .ModuleName = "Zalrevik",
                    .ApplicationDirectory = String.Format("{0}\", System.Windows.Forms.Application.StartupPath),
                    .TempDirectory = String.Format("{0}\ZalrevikTMP\", Environment.CurrentDirectory)
                }

                PROCNASA.GLOBAL.SateliteProductName = "Zalrevik"
                ' The version is read from the file version resource of the running assembly.
                PROCNASA.GLOBAL.SateliteProductVersion = FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileVersion

                ' Settings are read only when none exist or the system connection string is blank,
                ' so settings loaded earlier are kept.
                If PROCNASA.GLOBAL.CONFIG Is Nothing OrElse PROCNASA.GLOBAL.CONFIG.SystemConnectionString.Trim = "" Then
                    PROCNASA.GLOBAL.CONFIG = New PROCNASA.BusinessLayer.CLS_Config99("Lorvavex", Environment.CurrentDirectory)
                    With PROCNASA.GLOBAL.CONFIG
                        .Read()
                        ' Copies the connection strings just read into the CONN_STRING fields.
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CLAVE_SISTEMA = My.Resources.SystemName
                    End With
                End If
                ' Nothing below runs unless the system database connection succeeds.
                If PROCNASA.DataAccess.SqlHelper.VerifyDatabaseConnection(PROCNASA.GLOBAL.CONFIG.SystemConnectionString) Then
                    ' The command-line login applies only when no user is already set.
                    If PROCNASA.GLOBAL.gUsuario Is Nothing OrElse PROCNASA.GLOBAL.gUsuario.Login.Trim = "" Then
                        If e.CommandLine.Count > 0 Then
                            Dim gConfig = (New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99).GetConfig(e.CommandLine(0))
                            If gConfig IsNot Nothing Then
                                ' Only non-empty stored values overwrite culture and theme, so
                                ' blank values leave the current customization unchanged.
                                If PROCNASA.GLOBAL.Customization Is Nothing Then PROCNASA.GLOBAL.Customization = New PROCNASA.BusinessLayer.CLS_Customization
                                If Not String.IsNullOrEmpty(gConfig.CultureFormat) Then PROCNASA.GLOBAL.Customization.CultureFormat = gConfig.CultureFormat
                                If Not String.IsNullOrEmpty(gConfig.Theme) Then PROCNASA.GLOBAL.Customization.Theme = gConfig.Theme
                            End If
                            ' The first two arguments must match an existing user, or the process
                            ' ends after a warning.
                            If PROCNASA.Classes.CLS_USUARIO.ExistUsuario_(e.CommandLine(0), e.CommandLine(1)) Then
                                PROCNASA.GLOBAL.gUsuario = PROCNASA.Classes.CLS_USUARIO.GetUsuaurioByLogin_(e.CommandLine(0))
                            Else
                                MessageBox.Show("No existe el usuario", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End

                            End If
                            If e.CommandLine.Count > 2 Then
                                ' For example, the arguments login, second, OPT, A, B run option
                                ' OPT with parameters A and B, because parameters are collected
                                ' from index 3 onward.
                                Dim options As New Classes.CLS_MenuOption(e.CommandLine(2))
                                If e.CommandLine.Count > 3 Then
                                    For index As Integer = 3 To e.CommandLine.Count - 1
                                        options.ParameterList.Add(e.CommandLine(index))
                                    Next
                                End If
                                ' The process ends once the option has run.
                                options.PerformOption()
                                End
                            End If
                        End If
                    End If
                Else
                    MessageBox.Show("No hay conexión a la base de datos, o verificar lorvavex.sys", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End
                End If
            Catch ex As Exception
                ' Shows the name of the method that failed and the error message, then ends.
                MessageBox.Show(String.Format("{0} ::: {1}", ex.TargetSite.Name, ex.Message))
                End
            End Try
        End Sub
    End Class
End Namespace
