Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports System.Net
Imports System.IO
Imports DevExpress.Utils
Imports System.ComponentModel
Imports Ionic.Zip
Imports DevExpress.XtraEditors.Repository

Namespace Forms
''' <summary>
''' Installs one satellite version as a chain of steps, each started by the one before it:
''' FindSatellite, DownloadVersion (continued by the Downloaded event), unZipFile, MoveFiles,
''' ExecuteCHK and DeleteZip. Each step closes the previous step in CLS_Process through ChangeStep.
''' Progress is written both to CLS_Process and to grid rows 1 to 5, where row 1 is the download
''' step. All of this runs on the UI thread, so Application.DoEvents is called to keep the grid
''' repainting.
''' </summary>
Public Class xCNC270010
#Region "Propiedades"
    ''' <summary>
    ''' Must be set before Load runs, because Load builds the zip path from it and reports an error
    ''' when it is empty. It also names the extracted executable that ExecuteCHK starts.
    ''' </summary>
    Public Property SatelliteName() As String
    ''' <summary>
    ''' Used with SatelliteName to ask CLS_ProductsProcess for the download URL. Load rejects an
    ''' empty value.
    ''' </summary>
    Public Property SatelliteVersion() As String
    Public Property ProyectName As CLS_ProjectInfo
    ''' <summary>
    ''' Keeps the status, progress and message of every step. Every step method updates it before or
    ''' alongside the grid.
    ''' </summary>
    Private ProcessClass As New CLS_Process
    Private myWebClient As WebClient
    ''' <summary>
    ''' When True, ExecuteCHK only marks the CHK step as current instead of first completing
    ''' MoveFiles through ChangeStep.
    ''' </summary>
    Private IsReversing As Boolean = False
    ''' <summary>
    ''' Names of the files that MoveFiles actually moved into MainPath. RemoveFiles uses this list
    ''' to move them back after a failure.
    ''' </summary>
    Private listFiles As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Attempt counter, starting at 1. At 1, DownloadVersion completes the search step; above 1 it
    ''' writes a retry message. tryReDownload stops at 5, so there are at most five download
    ''' attempts in all.
    ''' </summary>
    Private NumIntentos As Integer = 1
    ''' <summary>
    ''' Set True when DeleteZip finishes or when the completion page is committed.
    ''' </summary>
    Public Result As Boolean
    ''' <summary>
    ''' Answer from GetURLBySatelliteVersion. Only URLDescarga is read, and it is copied into
    ''' CLS_Process.SatelliteInfo.URL.
    ''' </summary>
    Private InstalacionInfo As ProductsService.CLS_InstalacionInfo
#End Region

    ''' <summary>
    ''' Stops and closes the form when there is no internet connection. Otherwise it resolves the
    ''' download URL and starts the download chain. Any failure is rethrown with a "FindSatellite:"
    ''' prefix to WelcomeWizardPage1_PageCommit, which shows it.
    ''' </summary>
    Private Sub FindSatellite()
        Try

            If Not CLS_ProductsProcess.IsConectedToInternet Then
                MessageBox.Show("No se ha establecido conexión con www.proveedor.example", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
                Exit Sub
            End If
            ProcessClass.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Processing, CLS_Process.StepType.SearchSatellite, "Buscando Satellite")
            RefreshView(CLS_Process.StepType.SearchSatellite)

            ' A fresh SatelliteInfo, so a URL left from an earlier search is never reused.
            CLS_Process.SatelliteInfo = New CLS_SatelliteInfo

            InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, SatelliteVersion)
            CLS_Process.SatelliteInfo.URL = InstalacionInfo.URLDescarga
            ProcessClass.SetProgressToStep(CLS_Process.StepType.SearchSatellite, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.SearchSatellite, "Busqueda Finalizada")
            ' A null or empty URL marks the search step as interrupted and throws, so no download
            ' is attempted.
            If Not String.IsNullOrEmpty(CLS_Process.SatelliteInfo.URL) Then
                DownloadVersion()
            Else
                ProcessClass.InterruptStep(CLS_Process.StepType.SearchSatellite, "[Error al obtener url...]")
                Throw New Exception("No se pudo recuperar el link de descarga.")
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("FindSatellite: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Reuses a non-empty zip already at DownloadFullFileName and goes straight to unZipFile.
    ''' Otherwise it starts an asynchronous download that Downloading and Downloaded continue. Only
    ''' a WebException is caught here and turned into a retry; any other exception reaches the
    ''' caller.
    ''' </summary>
    Public Sub DownloadVersion()
        Try

            If NumIntentos = 1 Then
                ProcessClass.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DownloadSatellite, "Descargando...")
            Else
                ' Row 1 of ProcessTable is the download step, the same row that SetRowCellValue(1,
                ' ...) updates.
                CLS_Process.ProcessTable.Rows(1).Item("Mensaje") = String.Format("Reintento {0} ...", NumIntentos)
            End If
            RefreshView(CLS_Process.StepType.DownloadSatellite)

            ' DownloadFileAsync needs the target folder to exist.
            If Not Directory.Exists(CLS_Process.PathFiles.DownloadFullFolderName) Then Directory.CreateDirectory(CLS_Process.PathFiles.DownloadFullFolderName)

            ' A zero-byte file, for example one left by a broken attempt, fails this test and is
            ' deleted and downloaded again.
            If (File.Exists(CLS_Process.PathFiles.DownloadFullFileName)) AndAlso (New FileInfo(CLS_Process.PathFiles.DownloadFullFileName).Length > 0) Then
                ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 100)
                ProcessClass.SetMessageToStep(CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")
                ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 100)
                unZipFile()
            Else
                If File.Exists(CLS_Process.PathFiles.DownloadFullFileName) Then File.Delete(CLS_Process.PathFiles.DownloadFullFileName)
                ' A new WebClient is created on every attempt, and the handlers are attached only
                ' to this instance.
                myWebClient = New WebClient()

                AddHandler myWebClient.DownloadProgressChanged, AddressOf Downloading
                AddHandler myWebClient.DownloadFileCompleted, AddressOf Downloaded
                myWebClient.Credentials = New NetworkCredential("USER_PLACEHOLDER", "PASSWORD_PLACEHOLDER")

                ' Returns at once; Downloaded decides what happens next when the transfer ends.
                myWebClient.DownloadFileAsync(New Uri(CLS_Process.SatelliteInfo.URL), CLS_Process.PathFiles.DownloadFullFileName)
            End If

        Catch ex As WebException
            tryReDownload()
        End Try
    End Sub

    ''' <summary>
    ''' Each call raises NumIntentos by one, clears the partial zip and zeroed progress, and calls
    ''' DownloadVersion again. Trace: failures move the counter from 1 to 2, 3, 4 and 5; at 5 no
    ''' retry follows. Cancel is then enabled and the download step is interrupted. Exceptions
    ''' raised inside are swallowed.
    ''' </summary>
    Private Sub tryReDownload()
        Try
            If NumIntentos < 5 Then
                NumIntentos += 1
                If File.Exists(CLS_Process.PathFiles.DownloadFullFileName) Then File.Delete(CLS_Process.PathFiles.DownloadFullFileName)
                ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 0)
                ProcessClass.ChangeStatusStep(CLS_Process.StepType.DownloadSatellite, CLS_Process.StatusStepType._Processing)
                ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 0)
                ' Lets the grid repaint the reset progress before the new attempt starts.
                Application.DoEvents()
                DownloadVersion()
            Else
                InstallWizardPage.AllowCancel = True
                ProcessClass.InterruptStep(CLS_Process.StepType.DownloadSatellite, "[Error en la descarga...]")
                MessageBox.Show("El Proceso de descarga no se pudo completar correctamente, por favor vuelva a internarlo más tarde.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Completes the download step, checks that the folder exists and that the zip exists and is
    ''' non-empty, then extracts every entry into the download folder, overwriting files of the same
    ''' name. On any failure with fewer than five attempts, it interrupts the step and goes back to
    ''' tryReDownload, which deletes the zip and downloads it again. Once five attempts are reached,
    ''' it enables Cancel and reverts with ReverseStep, which deletes the extracted files.
    ''' </summary>
    Public Sub unZipFile()

        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.DownloadSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.UnzipSatellite, "Descomprimiendo...")
            RefreshView(CLS_Process.StepType.UnzipSatellite)

            Dim DownloadDirectory As String = CLS_Process.PathFiles.DownloadFullFolderName
            Dim DownloadFile As String = CLS_Process.PathFiles.DownloadFullFileName

            If Not Directory.Exists(DownloadDirectory) Then Throw (New Exception("No existe la carpeta de descarga."))
            If Not File.Exists(DownloadFile) Then Throw (New Exception("No se encontro el zip descargado."))
            If New FileInfo(CLS_Process.PathFiles.DownloadFullFileName).Length = 0 Then Throw New Exception("Archivo zip no valido.")

            If Directory.Exists(DownloadDirectory) And File.Exists(DownloadFile) Then
                Using zip1 As ZipFile = ZipFile.Read(DownloadFile)
                    AddHandler zip1.ExtractProgress, AddressOf ExtractProgress
                    ' The zip is extracted into its own folder. For this reason MoveFiles and
                    ' DeleteUnzippedFiles skip the file named SatelliteName.zip to tell the
                    ' archive apart from its contents.
                    zip1.ExtractAll(DownloadDirectory, ExtractExistingFileAction.OverwriteSilently)
                    zip1.Dispose()
                End Using
            End If

            ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, 100)
            ' Row 2 is the unzip step.
            ProcessGridView.SetRowCellValue(2, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.UnzipSatellite, "Descomprension Finalizada")
            MoveFiles()
        Catch ex As Exception
            If NumIntentos < 5 Then
                ProcessClass.InterruptStep(CLS_Process.StepType.UnzipSatellite, "[Zip no valido...]")
                ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, 0)
                RefreshView(CLS_Process.StepType.UnzipSatellite)
                Application.DoEvents()
                tryReDownload()
            Else
                InstallWizardPage.AllowCancel = True
                CLS_Process.ProcessTable.Rows(2).Item("Mensaje") = "[Error al descomprimir...]"
                RefreshView(CLS_Process.StepType.UnzipSatellite)
                Application.DoEvents()
                ReverseStep(CLS_Process.StepType.UnzipSatellite)
                MessageBox.Show("El Proceso de descomprecion no se pudo completar correctamente, favor de contactar con soporte tecnico.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Moves every file in the download folder except the zip into MainPath, recording each name
    ''' that was moved. Subfolders are not moved, since GetFiles lists only top-level files. On
    ''' failure it interrupts the step and moves the recorded files back with RemoveFiles.
    ''' </summary>
    Public Sub MoveFiles()
        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.UnzipSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.MoveFiles, "Moviendo archivos...")
            RefreshView(CLS_Process.StepType.MoveFiles)

            Dim DirectoryInfo = New DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)

            For Each fi In DirectoryInfo.GetFiles()
                If fi.Name <> SatelliteName & ".zip" Then
                    ' MoveFileToDirectory returns False when a file of the same name already
                    ' exists in MainPath. Such a file stays in the download folder and is left out
                    ' of listFiles, so a rollback never moves the existing file.
                    If MoveFileToDirectory(fi.FullName, CLS_Process.PathFiles.MainPath) Then
                        listFiles.Add((fi.Name))
                    End If
                End If
            Next

            ProcessClass.SetProgressToStep(CLS_Process.StepType.MoveFiles, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.MoveFiles, "Movimiento Finalizado")
            ProcessGridView.SetRowCellValue(3, ProcesoGridColumn, 100)
            Application.DoEvents()
            ExecuteCHK()
        Catch ex As Exception
            ProcessClass.InterruptStep(CLS_Process.StepType.MoveFiles, String.Format("Proceso interrumpido. Error: {0}. El movimiento se reveritirá.", ex.Message))
            RefreshView(CLS_Process.StepType.MoveFiles)
            RemoveFiles(listFiles)
            InstallWizardPage.AllowCancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs SatelliteName.exe from MainPath with fixed arguments and blocks until it exits. A
    ''' non-zero exit code, for example 3, makes outputResult "3"; the user is shown a message and
    ''' an exception is thrown. The catch enables Cancel and interrupts the CHK step, so DeleteZip
    ''' is not reached.
    ''' </summary>
    Public Sub ExecuteCHK()
        Try
            If IsReversing = False Then ProcessClass.ChangeStep(CLS_Process.StepType.MoveFiles, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.CHK, String.Empty)
            If IsReversing Then
                ProcessClass.SetStepAsCurrent(CLS_Process.StepType.CHK)
            End If
            RefreshView(CLS_Process.StepType.CHK)

            Dim startinfo As New ProcessStartInfo
            Dim outputResult As String = ""

            'CREAS EL PROCESSO DEL CHK
            Using CHKproceso As New Process
                Dim ExeFile As New System.IO.FileInfo(Path.Combine(CLS_Process.PathFiles.MainPath, SatelliteName & ".exe"))

                startinfo.FileName = ExeFile.ToString
                startinfo.WorkingDirectory = ExeFile.DirectoryName
                startinfo.Arguments = "LORVAVEX XXXX CHK"

                CHKproceso.StartInfo = startinfo
                CHKproceso.Start()

                ' Blocks the UI thread for as long as the executable runs.
                CHKproceso.WaitForExit()
                If CHKproceso.ExitCode <> 0 Then outputResult = CHKproceso.ExitCode.ToString()

            End Using

            If Not String.IsNullOrEmpty(outputResult) Then
                MessageBox.Show(String.Format("El proceso de verificación de [{0}] no terminó correctamente.", SatelliteName))
                Throw New Exception("Error al correr el chk")
            End If

            ProcessClass.SetProgressToStep(CLS_Process.StepType.CHK, 100)
            ProcessGridView.SetRowCellValue(4, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.CHK, "Actualización Finalizada")
            Application.DoEvents()
            DeleteZip()
        Catch ex As Exception
            InstallWizardPage.AllowCancel = True
            ProcessClass.InterruptStep(CLS_Process.StepType.CHK, String.Format("Proceso interrumpido. Error: {0}", ex.Message))
            RefreshView(CLS_Process.StepType.CHK)
            MessageBox.Show("El Proceso de verificacion de tablas no se pudo completar correctamente, favor de contactar con soporte tecnico.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Last step. It deletes the zip, whose extracted contents have already been moved, then marks
    ''' the step completed and sets Result. A failure is logged with a local timestamp and cancels
    ''' the step; Result is left unchanged.
    ''' </summary>
    Public Sub DeleteZip()
        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.CHK, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DeleteZip, "Eliminando archivo Zip...")
            RefreshView(CLS_Process.StepType.DeleteZip)

            If Directory.Exists(CLS_Process.PathFiles.DownloadFullFolderName) Then
                ' File.Delete does not throw when the file is already missing, so only the folder
                ' is checked.
                File.Delete(CLS_Process.PathFiles.DownloadFullFileName)
                ProcessClass.SetProgressToStep(CLS_Process.StepType.DeleteZip, 1)
                ProcessGridView.SetRowCellValue(5, ProcesoGridColumn, 1)
                Application.DoEvents()

            End If
            ProcessClass.SetProgressToStep(CLS_Process.StepType.DeleteZip, 100)
            ProcessGridView.SetRowCellValue(5, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.DeleteZip, "Eliminación Finalizada")
            ProcessClass.ChangeStatusStep(CLS_Process.StepType.DeleteZip, CLS_Process.StatusStepType._Completed)
            Application.DoEvents()

            ' RefreshView focuses row paso - 1, so passing DeleteZip + 1 moves focus one row past
            ' where RefreshView(DeleteZip) would put it. AllowNext then follows isFinished for
            ' that value.
            RefreshView(CLS_Process.StepType.DeleteZip + 1)
            Result = True
        Catch ex As Exception
            CLS_Process.WriteOnLog(String.Format("[{1}] Proceso interrumpido. Error: {0}", ex.Message, DateTime.Now.ToLocalTime))
            ProcessClass.CancelOnStep(CLS_Process.StepType.DeleteZip, ex.Message)
            RefreshView(CLS_Process.StepType.DeleteZip)
        End Try
    End Sub

#Region "Movi Archivos"
    ''' <summary>
    ''' Returns True only when the file was moved. It returns False when the target directory is
    ''' empty, the source is missing, the target already exists, or the source and target match. The
    ''' match test is case-insensitive: moving C:\App\x.dll into C:\App gives the same full path,
    ''' the compare returns 0, and nothing moves.
    ''' </summary>
    Private Function MoveFileToDirectory(ByVal FileName As String, ByVal _Directory As String) As Boolean
        Dim result As Boolean
        If Not String.IsNullOrEmpty(_Directory) And File.Exists(FileName) Then
            Dim fiFrom = New FileInfo(FileName)
            If Not (Directory.Exists(_Directory)) Then
                Directory.CreateDirectory(_Directory)
            End If
            Dim FileTo As String = Path.Combine(_Directory, fiFrom.Name)
            If (String.Compare(FileName, FileTo, True) <> 0) Then
                If (File.Exists(FileTo) = False) Then
                    File.Move(FileName, FileTo)
                    result = True
                Else
                    result = False
                End If
            Else
            End If
        Else
        End If

        Return result
    End Function

    ''' <summary>
    ''' Undoes the work of a given step. For UnzipSatellite it deletes the extracted files and keeps
    ''' the zip. For CHK it moves files back from MainPath, deletes extracted files and runs
    ''' DeleteZip.
    ''' </summary>
    Private Sub ReverseStep(ByVal paso As CLS_Process.StepType)
        Select Case paso
            Case CLS_Process.StepType.UnzipSatellite
                DeleteUnzippedFiles()

            Case CLS_Process.StepType.MoveFiles

            Case CLS_Process.StepType.CHK
                RemoveFiles(listFiles)
                DeleteUnzippedFiles()
                DeleteZip()
        End Select
    End Sub

    ''' <summary>
    ''' Deletes every top-level file in the download folder except SatelliteName.zip. Subfolders are
    ''' left alone.
    ''' </summary>
    Private Sub DeleteUnzippedFiles()
        Dim DirectoryInfo = New DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)

        For Each fi In DirectoryInfo.GetFiles()
            If fi.Name <> (SatelliteName & ".zip") Then
                File.Delete(fi.FullName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves each listed name from MainPath back into the download folder. The parameter has the
    ''' same name as the field, so only the list passed in is read.
    ''' </summary>
    Public Sub RemoveFiles(ByVal listFiles As List(Of String))
        For Each item As String In listFiles
            Dim origen As String = CLS_Process.PathFiles.MainPath & "\" & item
            Dim Destino As String = CLS_Process.PathFiles.DownloadFullFolderName & item

            System.IO.File.Move(origen, Destino)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Rebinds the grid to ProcessTable and focuses row paso - 1, because steps are numbered from 1
    ''' and rows from 0. It allows Next only when ProcessClass reports step paso as finished.
    ''' </summary>
    Private Sub RefreshView(ByVal paso As Integer)
        Try
            ProcessGridControl.DataSource = CLS_Process.ProcessTable
            ProcessGridView.FocusedRowHandle = paso - 1

            If ProcessClass.isFinished(paso) Then
                InstallWizardPage.AllowNext = True
            Else
                InstallWizardPage.AllowNext = False
            End If

            Application.DoEvents()

        Catch ex As Exception
            Throw New Exception(String.Format("RefreshView: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Sets the wizard texts and builds the shared paths in CLS_Process.PathFiles that every step
    ''' uses. Example: with SatelliteName "Sat", the zip path is the download folder followed by
    ''' Sat.zip. The name and version are checked only after the paths are built, and an error is
    ''' only shown; the form stays open.
    ''' </summary>
    Private Sub xCNC270010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormNameBarStaticItem.Caption = Me.Name
            InstallWizardControl.NextText = "Instalar"
            ' String.Format fills any {0} placeholder in the designer text with SatelliteName.
            WelcomeLabelControl.Text = String.Format(WelcomeLabelControl.Text, SatelliteName)
            CompletationLabelControl.Text = String.Format(CompletationLabelControl.Text, SatelliteName)

            CLS_Process.PathFiles.MainPath = Path.GetFullPath(Application.StartupPath)

            CLS_Process.PathFiles.DownloadFullFolderName = String.Format("{0}{1}", CLS_Process.PathFiles.MainPath, "\\_VersionesMinetra\\Downloads\\")
            CLS_Process.PathFiles.DownloadFullFileName = String.Format("{0}{1}.zip", CLS_Process.PathFiles.DownloadFullFolderName, SatelliteName)

            If String.IsNullOrEmpty(SatelliteName) OrElse String.IsNullOrEmpty(SatelliteVersion) Then
                Throw New Exception("No se recibieron el satelite y version a instalar.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("xCNC270010_Load: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Committing the welcome page hands the image collection to CLS_Process, creates the default
    ''' steps and runs the whole chain from FindSatellite. Any exception that escapes, such as a
    ''' missing URL, is shown and enables Cancel.
    ''' </summary>
    Private Sub WelcomeWizardPage1_PageCommit(ByVal sender As Object, ByVal e As System.EventArgs) Handles WelcomeWizardPage1.PageCommit
        Try
            CLS_Process.StatusImageCollection = StatusImageCollection
            InstallWizardControl.NextText = "Siguiente"

            ProcessClass.FillDefaultSteps()
            RefreshView(CLS_Process.StepType.SearchSatellite)
            FindSatellite()

        Catch ex As Exception
            InstallWizardPage.AllowCancel = True
            MessageBox.Show(String.Format("WelcomeWizardPage1_PageCommit: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the download percentage into the step and into grid row 1. Errors are ignored so that
    ''' progress updates never stop the download.
    ''' </summary>
    Public Sub Downloading(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)

        Try

            ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, e.ProgressPercentage)
            ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, e.ProgressPercentage)
            Application.DoEvents()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shows 100% before checking the outcome. Unzipping starts only if there was no error, no
    ''' cancellation and the file is non-empty; in every other case control goes to tryReDownload.
    ''' </summary>
    Public Sub Downloaded(ByVal sender As Object, ByVal e As ComponentModel.AsyncCompletedEventArgs)
        ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 100)
        ProcessClass.SetMessageToStep(CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")
        ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 100)

        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso (File.Exists(CLS_Process.PathFiles.DownloadFullFileName)) AndAlso (New FileInfo(CLS_Process.PathFiles.DownloadFullFileName).Length > 0) Then
            unZipFile()
        Else
            tryReDownload()
        End If


    End Sub

    ''' <summary>
    ''' Counts only after-entry events. Progress is entries extracted times 100 divided by the
    ''' total. Example: 1 of 8 gives 12.5, which CInt and Math.Round both round half to even, giving
    ''' 12.
    ''' </summary>
    Private Sub ExtractProgress(ByVal sender As Object, ByVal e As ExtractProgressEventArgs)
        If e.EventType = ZipProgressEventType.Extracting_AfterExtractEntry Then
            Dim progress As Double = (e.EntriesExtracted * 100) / e.EntriesTotal
            ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, CInt(progress))
            ProcessGridView.SetRowCellValue(2, ProcesoGridColumn, Math.Round(progress))
            Application.DoEvents()
        End If
    End Sub

    Private Sub InstallWizardPage_PageCommit(sender As Object, e As EventArgs) Handles InstallWizardPage.PageCommit
    End Sub

    ''' <summary>
    ''' Marks the install as succeeded when the final wizard page is committed.
    ''' </summary>
    Private Sub CompletionWizardPage1_PageCommit(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompletionWizardPage1.PageCommit
        Result = True
    End Sub

End Class
End Namespace
