Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Popup
Imports LORVAVEX.MINETRA.CoreFoundation
Imports System.IO
Imports System.ComponentModel
Imports LORVAVEX.MINETRA.PresentationLayer.Tools.Utils.XDirectory
Imports LORVAVEX.PROCNASA.Data
Imports LORVAVEX.PROCNASA.Data.ProcAsoc
Imports LORVAVEX.PROCNASA.Data.GeneralTables
Imports LORVAVEX.PROCNASA.Data.Actualizacion
Imports System.Net
Imports System.Linq
Imports Ionic.Zip
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

Namespace Forms
Public Class xCNC280010
    ''' <summary>
    ''' Set by the caller before the form loads. It names the downloaded zip (&lt;name&gt;.zip), the
    ''' executable matched in GetRunningSatelite, and the one file MoveFiles and DeleteUnzippedFiles
    ''' leave in the download folder.
    ''' </summary>
    Public Property SatelliteName As String
    Public Property SatelliteVersion As String
    Public Property ProyectName As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
    Public Property ClassName As String

#Region "Variables"
    ''' <summary>
    ''' Keeps the per-step status and progress that every stage updates. The grid shows this state
    ''' through CLS_Process.ProcessTable.
    ''' </summary>
    Private ProcessClass As New CLS_Process
    ''' <summary>
    ''' Created again on each download attempt in DownloadVersion, with the progress and completion
    ''' handlers attached each time.
    ''' </summary>
    Private myWebClient As WebClient

    Private IsReversing As Boolean = False
    ''' <summary>
    ''' Names of the files MoveFiles has moved into MainPath. RemoveFiles uses this list to move
    ''' them back when a later stage fails.
    ''' </summary>
    Private listFiles As New List(Of String)
    Private Const WebServiceUser As String = "<WEB_SERVICE_USER>"
    Private Const WebServicePass As String = "<WEB_SERVICE_PASSWORD>"
    ''' <summary>
    ''' Download attempt counter, starting at 1. tryReDownload raises it to at most 5, so there are
    ''' five attempts in all before the user is told the download failed.
    ''' </summary>
    Private NumIntentos As Integer = 1
    ''' <summary>
    ''' Read by ExecuteCHK. While it is False, the user is asked whether to retry the verification
    ''' step.
    ''' </summary>
    Public Result As Boolean

    ''' <summary>
    ''' Filled by FindSatellite and read again later by BoletinSimpleButton_Click for the bulletin
    ''' URL.
    ''' </summary>
    Private InstalacionInfo As CLS_InstalacionInfo
    Private BoletinText As String = ""

#End Region

    ''' <summary>
    ''' Runs the satellite lookup before anything else. The welcome label's design-time text is then
    ''' used as a format template, where {0} is the satellite name and {1} is the bulletin text that
    ''' FindSatellite may have set.
    ''' </summary>
    Private Sub xCNC270010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Me.Name
            Me.InstallWizardControl.NextText = "Actualizar"
            ' FindSatellite closes the form and rethrows on failure. The Catch below then shows
            ' the wrapped message.
            FindSatellite()
            WelcomeLabelControl.Text = String.Format(WelcomeLabelControl.Text, SatelliteName, BoletinText)
            CompletationLabelControl.Text = String.Format(CompletationLabelControl.Text, SatelliteName)

            ' The update folders are built under the application's startup folder. The download
            ' file is <SatelliteName>.zip inside _VersionesMinetra\Downloads.
            CLS_Process.PathFiles.MainPath = IO.Path.GetFullPath(Application.StartupPath)
            CLS_Process.PathFiles.DownloadFullFolderName = String.Format("{0}{1}", CLS_Process.PathFiles.MainPath, "\\_VersionesMinetra\\Downloads\\")
            CLS_Process.PathFiles.DownloadFullFileName = String.Format("{0}{1}.zip", CLS_Process.PathFiles.DownloadFullFolderName, SatelliteName)
            CLS_Process.PathFiles.BakupFullFolderName = String.Format("{0}{1}{2}", CLS_Process.PathFiles.MainPath, "\\_VersionesMinetra\\VersionAnterior\\BackUp_", "1.0.0.0")
            CLS_Process.PathFiles.BackupFullFileName = String.Format("{0}{1}{2}.zip", CLS_Process.PathFiles.MainPath, "\\_VersionesMinetra\\VersionAnterior\\BackUp_", "1.0.0.0")
        Catch ex As Exception
            MessageBox.Show(String.Format("xCNC280010_Load:{0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub InstallWizardPage_PageCommit(sender As Object, e As EventArgs) Handles InstallWizardPage.PageCommit
        ' Once the install page is committed, the user can no longer cancel it. Only the failure
        ' paths set AllowCancel back to True.
        Me.InstallWizardPage.AllowCancel = False
    End Sub

#Region "Extraer Progreso"
    ''' <summary>
    ''' DotNetZip raises this handler for each extraction event, and only the after-entry event is
    ''' used. For example, 3 of 12 entries extracted gives 3*100/12 = 25, which is stored on the
    ''' step and shown in grid row 2.
    ''' </summary>
    Private Sub ExtractProgress(sender As Object, e As ExtractProgressEventArgs)
        If (e.EventType = ZipProgressEventType.Extracting_AfterExtractEntry) Then
            Dim PorcentageEntriesExtracted As Double = ((e.EntriesExtracted * 100) / e.EntriesTotal)
            ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, (PorcentageEntriesExtracted))
            ProcessGridView.SetRowCellValue(2, ProcesoGridColumn, Math.Round(PorcentageEntriesExtracted))
            ' DoEvents lets the grid repaint while extraction runs on the UI thread.
            Application.DoEvents()

        End If
    End Sub
#End Region

#Region "Progreso de descarga"
    ''' <summary>
    ''' WebClient progress handler. It copies the reported percentage into the download step and
    ''' grid row 1, and ignores any error from doing so.
    ''' </summary>
    Public Sub Downloading(sender As Object, e As DownloadProgressChangedEventArgs)
        Try
            ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, e.ProgressPercentage)
            ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, e.ProgressPercentage)
            Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Descarga completada"
    ''' <summary>
    ''' Completion handler for DownloadFileAsync. The bar is set to 100 first in every case. Only a
    ''' download that has no error, was not cancelled, and left a non-empty file moves on to
    ''' extraction; anything else goes to the retry logic.
    ''' </summary>
    Public Sub Downloaded(sender As Object, e As AsyncCompletedEventArgs)
        ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 100)
        ProcessClass.SetMessageToStep(CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")
        ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 100)
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso IO.File.Exists(CLS_Process.PathFiles.DownloadFullFileName) Then
            'Verificar que el archivo este bien formado
            Dim objInfo As New IO.FileInfo(CLS_Process.PathFiles.DownloadFullFileName)
            ' A zero-length file is treated as a failed download.
            If objInfo.Length > 0 Then
                unZipFile()
            Else
                ' Ha sucedido un error...
                tryReDownload()
            End If
        Else
            tryReDownload()
        End If
    End Sub
#End Region

#Region "Metodos"


    ''' <summary>
    ''' Leaving the welcome page starts the whole update chain. Exceptions rethrown by the
    ''' synchronous stages end up in this Catch.
    ''' </summary>
    Private Sub WelcomeWizardPage1_PageCommit(sender As Object, e As EventArgs) Handles WelcomeWizardPage1.PageCommit
        Try
            Me.InstallWizardControl.NextText = "Siguiente"
            DownloadVersion()

        Catch ex As Exception
            MessageBox.Show(String.Format("WelcomeWizardPage1_PageCommit: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#Region "Buscar"
    ''' <summary>
    ''' Sets up the step table and asks CLS_ProductsProcess for the download URL and bulletin of
    ''' SatelliteName/SatelliteVersion. On any failure, including an empty URL, it closes the form
    ''' and throws a wrapped exception to Load.
    ''' </summary>
    Private Sub FindSatellite()
        Try
            If (CLS_ProductsProcess.IsConectedToInternet() = False) Then
                MessageBox.Show("No se ha establecido conexión con www.vendor.example", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Close does not leave this method, so the lookup below still runs after the
                ' message.
                Close()
            End If
            CLS_Process.StatusImageCollection = Me.StatusImageCollection
            ProcessClass.FillDefaultStepsUpdate()
            RefreshView(1)
            CLS_Process.SatelliteInfo = New CLS_SatelliteInfo()
            InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, SatelliteVersion)
            CLS_Process.SatelliteInfo.URL = InstalacionInfo.URLDescarga
            If Not String.IsNullOrEmpty(InstalacionInfo.Boletin) Then
                ' The bulletin text goes on its own line under a "Boletin:" heading and fills
                ' placeholder {1} of the welcome label.
                BoletinText = String.Format("Boletin: {0}{1}", Microsoft.VisualBasic.vbCrLf, InstalacionInfo.Boletin)
            End If
            If Not String.IsNullOrEmpty(InstalacionInfo.URLBoletin) Then
                BoletinSimpleButton.Visible = True
            End If

            ProcessClass.SetProgressToStep(CLS_Process.StepType.SearchSatellite, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.SearchSatellite, "Busqueda Finalizada")
            ' The search step is marked finished before this check. An empty URL therefore still
            ' leaves the step at 100 when the exception is thrown.
            If (String.IsNullOrEmpty(CLS_Process.SatelliteInfo.URL)) Then
                Throw New Exception("No se pudo recuperar la descarga.")
            End If
        Catch ex As Exception
            Close()
            Throw New Exception(String.Format("FindSatellite: {0}", ex.Message))
        End Try
    End Sub
#End Region

#Region "Downloading"
    ''' <summary>
    ''' Begins or retries the download into DownloadFullFileName. A non-empty zip already on disk is
    ''' reused and extracted at once, with no network call. Otherwise an asynchronous download
    ''' starts, and Downloaded continues the chain when it completes.
    ''' </summary>
    Public Sub DownloadVersion()
        Try
            ' The first attempt moves the table from the search step to the download step. Later
            ' attempts only rewrite row 1's message, for example "Reintento 3 ...".
            If (NumIntentos = 1) Then
                ProcessClass.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DownloadSatellite, "Descargando...")
            Else
                CLS_Process.ProcessTable.Rows(1)("Mensaje") = String.Format("Reintento {0} ...", NumIntentos)
            End If
            RefreshView(2)

            If Not IO.Directory.Exists(CLS_Process.PathFiles.DownloadFullFolderName) Then
                IO.Directory.CreateDirectory(CLS_Process.PathFiles.DownloadFullFolderName)
            End If

            ' A zip left by an earlier run is reused only if it has content. An empty one is
            ' deleted so that the new download writes a fresh file.
            If IO.File.Exists(CLS_Process.PathFiles.DownloadFullFileName) Then
                Dim objInfo As New IO.FileInfo(CLS_Process.PathFiles.DownloadFullFileName)
                If objInfo.Length > 0 Then
                    ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 100)
                    ProcessClass.SetMessageToStep(CLS_Process.StepType.DownloadSatellite, "Descarga Finalizada")
                    ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 100)
                    unZipFile()
                    Exit Sub
                Else
                    ' Ha sucedido un error...
                    IO.File.Delete(CLS_Process.PathFiles.DownloadFullFileName)
                End If
            End If
            myWebClient = New WebClient()
            AddHandler myWebClient.DownloadProgressChanged, AddressOf Downloading
            AddHandler myWebClient.DownloadFileCompleted, AddressOf Downloaded
            myWebClient.Credentials = New NetworkCredential("<DOWNLOAD_USER>", "<DOWNLOAD_PASSWORD>")
            ' The call returns immediately. Success or failure is reported only through
            ' Downloaded, so nothing after this line may assume the file exists.
            myWebClient.DownloadFileAsync(New System.Uri(CLS_Process.SatelliteInfo.URL), CLS_Process.PathFiles.DownloadFullFileName)
            'Valida los intentos que se realizan para descargar, de superar los 5 intentos se notificara al usuario.

        Catch ex As WebException

            tryReDownload()
        End Try
    End Sub

    ''' <summary>
    ''' While NumIntentos is below 5, it raises the counter, deletes any partial file, resets the
    ''' download progress to 0 and calls DownloadVersion again. After that it re-enables Cancel,
    ''' marks the download step interrupted and tells the user. Errors inside the retry are
    ''' swallowed.
    ''' </summary>
    Private Sub tryReDownload()
        Try

            If CInt(NumIntentos) < 5 Then
                NumIntentos += 1
                If IO.File.Exists(CLS_Process.PathFiles.DownloadFullFileName) Then
                    IO.File.Delete(CLS_Process.PathFiles.DownloadFullFileName)
                End If

                ProcessClass.SetProgressToStep(CLS_Process.StepType.DownloadSatellite, 0)
                ProcessClass.ChangeStatusStep(CLS_Process.StepType.DownloadSatellite, CLS_Process.StatusStepType._Processing)
                ProcessGridView.SetRowCellValue(1, ProcesoGridColumn, 0)
                Application.DoEvents()
                DownloadVersion()
            Else

                Me.InstallWizardPage.AllowCancel = True
                ProcessClass.InterruptStep(CLS_Process.StepType.DownloadSatellite, "[Error en la descarga...]")

                MessageBox.Show("El Proceso de descarga no se pudo completar correctamente, por favor vuelva a internarlo más tarde.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Extracts the downloaded zip into the download folder itself, then hands on to KillProcess.
    ''' On failure it deletes every extracted file except the zip, so a later run can reuse the zip,
    ''' and rethrows to whichever caller started the extraction.
    ''' </summary>
    Public Sub unZipFile()
        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.CHK, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DeleteZip, "Descomprimiendo...")
            RefreshView(6)

            Dim _Directory As String = CLS_Process.PathFiles.DownloadFullFolderName
            Dim _File As String = CLS_Process.PathFiles.DownloadFullFileName
            If Not IO.Directory.Exists(_Directory) Then
                Throw New Exception("No existe la carpeta de descarga.")
            End If
            If Not IO.File.Exists(_File) Then
                Throw New Exception("No se encontro el zip descargado.")
            End If

            'Extraer el archivo ZIP de la carpeta Downloads
            If IO.Directory.Exists(_Directory) And IO.File.Exists(_File) Then
                ' OverwriteSilently replaces files left in the folder by an earlier extraction
                ' instead of failing on them.
                Using zip = ZipFile.Read(_File)
                    AddHandler zip.ExtractProgress, AddressOf ExtractProgress
                    zip.ExtractAll(_Directory, ExtractExistingFileAction.OverwriteSilently)
                    zip.Dispose()
                End Using
            End If

            ProcessClass.SetProgressToStep(CLS_Process.StepType.DeleteZip, 100)
            ProcessGridView.SetRowCellValue(5, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.DeleteZip, " Archivos Descomprimidos ")
            Application.DoEvents()
            KillProcess()

        Catch ex As Exception
            Me.InstallWizardPage.AllowCancel = True
            RefreshView(6)
            Application.DoEvents()
            DeleteUnzippedFiles()
            Throw New Exception(String.Format("unZipFile: {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Makes sure the satellite is not running before its files are replaced. If a matching process
    ''' is found, the user chooses Retry to kill it or Cancel to stop. If no process is found, the
    ''' Retry default lets the chain go on to BackCurrentVersion without a prompt.
    ''' </summary>
    Private Sub KillProcess()
        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.DownloadSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.UnzipSatellite, String.Empty)
            RefreshView(3)
            Dim ProcMessage As String = String.Empty
            Dim DialogResult As DialogResult = System.Windows.Forms.DialogResult.Retry

            Dim satelliteProcess As Process = GetRunningSatelite()
            If Not IsNothing(satelliteProcess) Then
                ProcMessage = " Es necesario cerrar el programa de " & SatelliteName & ", No podrá  utilizar este satellite  hasta concluir la actualización." & Environment.NewLine _
                & "presione Reintentar parara cerrar la aplicacion y continuar." & Environment.NewLine _
                & "presione Cancelar para suspender la actualización"
            End If

            If Not String.IsNullOrEmpty(ProcMessage) Then
                DialogResult = MessageBox.Show(ProcMessage, "Confirmacion", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
            End If
            If Not DialogResult = System.Windows.Forms.DialogResult.Retry Then
                ' A cancel is turned into an exception so that the Catch logs it and marks the
                ' step cancelled. The later stages then never run.
                Throw New Exception("Cancelado por Usuario")
            End If

            If Not IsNothing(satelliteProcess) Then
                satelliteProcess.Kill()
                ' Waiting for exit releases the process's hold on its files before they are backed
                ' up and overwritten.
                satelliteProcess.WaitForExit()
            End If
            ProcessClass.SetProgressToStep(CLS_Process.StepType.UnzipSatellite, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.UnzipSatellite, "aplicación finalizada")
            ProcessGridView.SetRowCellValue(2, ProcesoGridColumn, 100)
            Application.DoEvents()

            BackCurrentVersion()
        Catch ex As Exception
            MessageBox.Show(String.Format("KillProcess:{0}", ex.Message))
            CLS_Process.WriteOnLog(String.Format("[{1}] Proceso Interrumpido. Error:{0}", ex.Message, DateTime.Now.ToLocalTime))
            ProcessClass.CancelOnStep(CLS_Process.StepType.UnzipSatellite, ex.Message)
            Application.DoEvents()
            RefreshView(3)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for an executable in MainPath whose base name equals SatelliteName, with a
    ''' case-sensitive match that skips CHK_NET.exe and ChkVersion.vshost.exe. It returns that
    ''' process only when the first running process of that name was started from MainPath.
    ''' Otherwise it returns Nothing.
    ''' </summary>
    Private Function GetRunningSatelite() As Process
        Dim ProccessSatellite As Process = Nothing
        Try
            Dim mainDir As New IO.DirectoryInfo(CLS_Process.PathFiles.MainPath)
            Dim archivos As IO.FileInfo() = mainDir.GetFiles("*.exe")
            For Each SatelliteFile In archivos
                If SatelliteFile.Name = "CHK_NET.exe" Then
                    Continue For
                End If

                If SatelliteFile.Name = "ChkVersion.vshost.exe" Then
                    Continue For
                End If
                If SatelliteFile.Name.Replace(".exe", "") = SatelliteName Then
                    Dim ProjectsystemProcess As Process() = Process.GetProcessesByName(SatelliteFile.Name.Replace(".exe", ""), Environment.MachineName)
                    Try
                        If Not ProjectsystemProcess.Length = 0 Then
                            ' GetFullPath on both sides normalises the doubled separators coming
                            ' from the "\\" literals, so a process of the same name started from
                            ' another folder does not match.
                            If IO.Path.GetFullPath(ProjectsystemProcess(0).MainModule.FileName) = IO.Path.GetFullPath(String.Format("{0}\\{1}.exe", CLS_Process.PathFiles.MainPath, ProjectsystemProcess(0).ProcessName)) Then
                                ProccessSatellite = ProjectsystemProcess(0)
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Next
            Return ProccessSatellite
        Catch ex As Exception
            MessageBox.Show(String.Format("GetRunningSatelite:{0}", ex.Message))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Backs up the current version. Only the .dll and .exe files in MainPath whose names also
    ''' appear among the extracted files are copied, because those are the ones MoveFiles will
    ''' overwrite. The copies go into the backup folder before CompressBackupFiles zips it.
    ''' </summary>
    Private Sub BackCurrentVersion()
        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.UnzipSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.MoveFiles, "Respaldando")
            RefreshView(4)

            If Not IO.Directory.Exists(CLS_Process.PathFiles.BakupFullFolderName) Then
                IO.Directory.CreateDirectory(CLS_Process.PathFiles.BakupFullFolderName)
            End If
            Dim mainDir As New IO.DirectoryInfo(CLS_Process.PathFiles.MainPath)
            Dim archivosAnt As IO.FileInfo() = mainDir.GetFiles()

            Dim dirSat As New IO.DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)
            Dim archivosSat As IO.FileInfo() = dirSat.GetFiles()
            Dim fileList As New List(Of IO.FileInfo)
            'If item name is equeals then

            For Each fileSat In archivosSat
                ' For example, if the update contains A.dll and B.exe and MainPath holds A.dll and
                ' C.dll, only A.dll is backed up.
                If fileSat.Extension.ToLower = ".dll" OrElse fileSat.Extension.ToLower = ".exe" Then
                    For Each fileAnt In archivosAnt
                        If fileAnt.Extension.ToLower = ".dll" Or fileAnt.Extension.ToLower = ".exe" Then
                            If fileSat.Name = fileAnt.Name Then
                                fileList.Add(fileAnt)
                            End If
                        End If
                    Next
                End If
            Next
            For Each item As IO.FileInfo In fileList
                CopyFileToDirectory(item.FullName, CLS_Process.PathFiles.BakupFullFolderName)
            Next
            ProcessClass.SetProgressToStep(CLS_Process.StepType.MoveFiles, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.MoveFiles, "Respaldando archivos Actual")
            ProcessGridView.SetRowCellValue(3, ProcesoGridColumn, 100)
            Application.DoEvents()
            CompressBackupFiles()
        Catch ex As Exception
            CLS_Process.WriteOnLog(String.Format("[{1}] proceso Interrumpido. Error:{0}", ex.Message, DateTime.Now.ToLocalTime))
            ProcessClass.CancelOnStep(CLS_Process.StepType.MoveFiles, ex.Message)
            DeleteByReverse(CLS_Process.PathFiles.BackupFullFileName, String.Empty)
            RefreshView(4)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a file into a folder, replacing any file of the same name. It does nothing when the
    ''' folder name is empty, when the source is missing, or when the source already sits in that
    ''' folder.
    ''' </summary>
    Private Sub CopyFileToDirectory(ByVal FileName As String, ByVal _Directory As String)
        If Not String.IsNullOrEmpty(_Directory) And IO.File.Exists(FileName) Then
            Dim sourceFileInfo As New IO.FileInfo(FileName)
            If Not IO.Directory.Exists(_Directory) Then
                IO.Directory.CreateDirectory(_Directory)
            End If
            Dim newPath = IO.Path.Combine(_Directory, sourceFileInfo.Name)
            ' A case-insensitive match means source and target are the same file. Deleting the
            ' target here would destroy the source.
            If String.Compare(FileName, newPath, True) = 0 Then
                Exit Sub
            End If
            If IO.File.Exists(newPath) Then
                ' The two-argument File.Copy throws if the target exists, so the old copy is
                ' removed first.
                IO.File.Delete(newPath)
            End If
            IO.File.Copy(FileName, newPath)
        End If
    End Sub

    ''' <summary>
    ''' Zips the backup folder into BackupFullFileName and then deletes the folder. Because the zip
    ''' name is fixed, a backup zip from an earlier run is kept and this run's copied files stay in
    ''' the folder unzipped. The chain then goes on to MoveFiles.
    ''' </summary>
    Private Sub CompressBackupFiles()
        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.MoveFiles, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.CHK, "Comprimiendo Archivo")
            RefreshView(5)

            If Not IO.File.Exists(CLS_Process.PathFiles.BackupFullFileName) Then
                Using zip = New Ionic.Zip.ZipFile
                    AddHandler zip.SaveProgress, AddressOf ZipProgress
                    zip.AddDirectory(CLS_Process.PathFiles.BakupFullFolderName)
                    zip.Save(CLS_Process.PathFiles.BackupFullFileName)
                End Using
                Dim BackupFolderInfo As New DirectoryInfo(CLS_Process.PathFiles.BakupFullFolderName)
                BackupFolderInfo.Delete(True)
            End If
            ProcessClass.SetProgressToStep(CLS_Process.StepType.CHK, 100)
            ProcessClass.SetMessageToStep(CLS_Process.StepType.CHK, "comprimiendo archivos actual")
            ProcessGridView.SetRowCellValue(4, ProcesoGridColumn, 100)
            Application.DoEvents()
            MoveFiles()
        Catch ex As Exception
            CLS_Process.WriteOnLog(String.Format("[{1}] Proceso Interrumpido. Error:{0}", ex.Message, DateTime.Now.ToLocalTime))
            ProcessClass.CancelOnStep(CLS_Process.StepType.CHK, ex.Message)
            RefreshView(5)
        End Try
    End Sub

    ''' <summary>
    ''' Save-progress handler for the backup zip, using only the after-write events. For example, 2
    ''' of 8 entries saved gives 25, shown in grid row 4.
    ''' </summary>
    Private Sub ZipProgress(sender As Object, e As SaveProgressEventArgs)
        If e.EventType = ZipProgressEventType.Saving_AfterWriteEntry Then
            Dim PorcentageEntriesSave As Double = ((e.EntriesSaved * 100) / e.EntriesTotal)
            ProcessClass.SetProgressToStep(CLS_Process.StepType.CHK, Int32.Parse(CStr(Math.Round(PorcentageEntriesSave))))
            ProcessGridView.SetRowCellValue(Int32.Parse(5) - 1, ProcesoGridColumn, Int32.Parse(CStr(Math.Round(PorcentageEntriesSave))))
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Moves every top-level file except the downloaded zip from the download folder into MainPath,
    ''' overwriting the installed copies, and records each name in listFiles. Any failure moves the
    ''' recorded files back through RemoveFiles.
    ''' </summary>
    Public Sub MoveFiles()
        Try
            ProcessClass.ChangeStep(CLS_Process.StepType.DeleteZip, CLS_Process.StatusStepType._Completed, 7, "Moviendo archivos...")
            RefreshView(7)
            Dim _main_directory As String = CLS_Process.PathFiles.DownloadFullFolderName
            Dim downloadDirectoryInfo = New DirectoryInfo(_main_directory)
            Dim List = downloadDirectoryInfo.GetFiles()
            ' Each file's share of the bar is 100 divided by the file count, and the zip counts
            ' too. For example, with 4 files, one of them the zip, each share is 25 and the three
            ' moved files give 75.
            Dim MaxProgress As Double = Convert.ToDouble(100 / If(List.Count > 0, List.Count, 1))
            Dim CurrentProgress As Double = 0.0
            Dim file_name As String = String.Empty

            For Each item As IO.FileInfo In List
                file_name = item.Name
                If (file_name <> SatelliteName + ".zip") Then
                    MoveFileToDirectory(item.FullName, CLS_Process.PathFiles.MainPath)
                    listFiles.Add(item.Name)
                    CurrentProgress += MaxProgress
                End If
            Next

            ProcessClass.SetProgressToStep(7, CInt(CurrentProgress))
            ProcessClass.SetMessageToStep(7, "Movimiento Finalizado")
            ProcessGridView.SetRowCellValue(6, ProcesoGridColumn, Math.Round(CurrentProgress))
            Application.DoEvents()
            ExecuteCHK()
        Catch ex As Exception
            ProcessClass.InterruptStep(7, String.Format("Proceso interrumpido. Error: {0}. El movimiento se reveritirá.", ex.Message))
            RefreshView(7)
            RemoveFiles(listFiles)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the progress window and, while Result is False, asks whether to retry. Yes closes the
    ''' window and starts the method again by recursion; No carries on. It then marks the
    ''' verification step complete and calls DeleteZip.
    ''' </summary>
    Public Sub ExecuteCHK()
        Try
            If (IsReversing = False) Then
                ProcessClass.ChangeStep(7, CLS_Process.StatusStepType._Completed, 8, String.Empty)
            End If

            If (IsReversing) Then
                ' When reversing, this step is only made current, without completing step 7.
                ProcessClass.SetStepAsCurrent(8)
            End If
            RefreshView(8)

            Dim progressView As xFrmProgress = Nothing
            Dim dtProgress As New ProgressTableDataTable
            dtProgress.Rows.Add(dtProgress.NewProgressTableRow)
            progressView = New xFrmProgress(dtProgress)
            progressView.Show(Me)
            Application.DoEvents()
            Dim ChkMessage As String = ""
            If (Result = False) Then
                If MessageBox.Show(String.Format("El proceso de verificación de [{0}] no terminó correctamente. ¿Desea volver a intentar?{1}{1}{2}", SatelliteName, vbCrLf, ChkMessage), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    progressView.Close()
                    ExecuteCHK()
                    Exit Sub
                End If
            End If
            progressView.Close()
            progressView?.Dispose()
            Dim chkAnswer As DialogResult = DialogResult.No
            ' Grid row 4 holds the verification step, so its status image is set to completed
            ' directly in the table.
            CLS_Process.ProcessTable.Rows(4).BeginEdit()
            CLS_Process.ProcessTable.Rows(4)("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Completed)
            CLS_Process.ProcessTable.Rows(4).EndEdit()
            ProcessClass.SetProgressToStep(CLS_Process.StepType.CHK, 100)

            ProcessClass.SetMessageToStep(CLS_Process.StepType.CHK, "Actualización Finalizada")
            ProcessGridView.SetRowCellValue(4, ProcesoGridColumn, 100)
            Application.DoEvents()
            DeleteZip()
        Catch ex As Exception
            ProcessClass.InterruptStep(CLS_Process.StepType.MoveFiles, String.Format("Proceso interrumpido. Error: {0}. El movimiento se reveritirá.", ex.Message))
            RefreshView(4)
            RemoveFiles(listFiles)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the downloaded zip and marks step 9 complete. RefreshView(10) then lets the wizard
    ''' move on once the finished check passes.
    ''' </summary>
    Public Sub DeleteZip()
        Try

            ProcessClass.ChangeStep(8, CLS_Process.StatusStepType._Completed, 9, "Eliminando archivo Zip...")
            RefreshView(9)
            If IO.Directory.Exists(CLS_Process.PathFiles.DownloadFullFolderName) Then
                Dim downloadDirectoryInfo = New DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)
                Dim dictoryList = downloadDirectoryInfo.GetFiles()
                ' After MoveFiles only the zip should remain, so the first file listed is taken as
                ' the zip. An empty folder makes this index throw, and the Catch cancels step 9.
                Dim zipFileName = dictoryList(0).FullName
                IO.File.Delete(zipFileName)

                ProcessClass.SetProgressToStep(9, 1)
                ProcessGridView.SetRowCellValue(8, ProcesoGridColumn, 1)
                Application.DoEvents()
            End If

            ProcessClass.SetProgressToStep(9, 100)
            ProcessGridView.SetRowCellValue(8, ProcesoGridColumn, 100)
            ProcessClass.SetMessageToStep(9, "Eliminación Finalizada")
            ProcessClass.ChangeStatusStep(9, CLS_Process.StatusStepType._Completed)
            Application.DoEvents()
            RefreshView(10)
        Catch ex As Exception
            CLS_Process.WriteOnLog(String.Format("[{1}] Proceso interrumpido. Error: {0}", ex.Message, DateTime.Now.ToLocalTime))
            ProcessClass.CancelOnStep(9, ex.Message)
            RefreshView(9)
        End Try
    End Sub

    ''' <summary>
    ''' Works like CopyFileToDirectory but moves the file. File.Move throws when the target exists,
    ''' so an installed file of the same name is deleted first.
    ''' </summary>
    Private Sub MoveFileToDirectory(ByVal FileName As String, ByVal _Directory As String)
        If Not String.IsNullOrEmpty(_Directory) And IO.File.Exists(FileName) Then
            Dim movedFileInfo = New FileInfo(FileName)
            If Not IO.Directory.Exists(_Directory) Then
                IO.Directory.CreateDirectory(_Directory)
            End If
            Dim newPath = IO.Path.Combine(_Directory, movedFileInfo.Name)
            If String.Compare(FileName, newPath, True) = 0 Then
                Exit Sub
            End If
            If IO.File.Exists(newPath) Then
                IO.File.Delete(newPath)
            End If
            IO.File.Move(FileName, newPath)
        End If
    End Sub

    ''' <summary>
    ''' Only the unzip step has an undo action; the move-files case does nothing.
    ''' </summary>
    Private Sub ReverseStep(ByVal paso As CLS_Process.StepTypeUpdate)
        Select Case paso
            Case CLS_Process.StepTypeUpdate.UnzipSatellite
                DeleteUnzippedFiles()
            Case CLS_Process.StepTypeUpdate.MoveFiles

        End Select
    End Sub

    ''' <summary>
    ''' Removes the extracted files but keeps &lt;SatelliteName&gt;.zip, so that DownloadVersion can
    ''' reuse the zip on the next attempt.
    ''' </summary>
    Private Sub DeleteUnzippedFiles()
        Dim downloadFolderInfo As New IO.DirectoryInfo(CLS_Process.PathFiles.DownloadFullFolderName)
        Dim downloadFileList = downloadFolderInfo.GetFiles()
        For Each downloadedFile As IO.FileInfo In downloadFileList
            If (downloadedFile.Name = SatelliteName + ".zip") Then
                Continue For
            End If
            IO.File.Delete(downloadedFile.FullName)
        Next

    End Sub

    ''' <summary>
    ''' Moves each listed file from MainPath back into the download folder. Despite their names,
    ''' __to is the source and __from the target. There is no Catch, so the first failing move stops
    ''' the loop and leaves the remaining names in place.
    ''' </summary>
    Public Sub RemoveFiles(ByVal listFiles As List(Of String))
        For Each fileName As String In listFiles
            Dim __to As String = CLS_Process.PathFiles.MainPath + "\" + fileName
            Dim __from As String = CLS_Process.PathFiles.DownloadFullFolderName + fileName
            System.IO.File.Move(__to, __from)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Rebinds the grid to the shared step table and focuses row paso-1, turning the 1-based step
    ''' number into a 0-based row. Next is allowed only once the step reports finished, and Cancel
    ''' is always turned off here.
    ''' </summary>
    Private Sub RefreshView(ByVal paso As Integer)
        Try
            ProcessGridControl.DataSource = CLS_Process.ProcessTable
            ProcessGridView.FocusedRowHandle = paso - 1

            If ProcessClass.isFinished(paso) Then
                Me.InstallWizardPage.AllowNext = True
                Me.InstallWizardPage.AllowCancel = False
            Else
                Me.InstallWizardPage.AllowNext = False
                Me.InstallWizardPage.AllowCancel = False
            End If

            Application.DoEvents()

        Catch ex As Exception
            Throw New Exception(String.Format("RefreshView: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the given folder recursively and logs it, then does the same for the second argument
    ''' when it is non-empty. It returns False and shows a message if either delete throws.
    ''' </summary>
    Function DeleteByReverse(ByVal Forder As String, File As String) As Boolean
        Try
            If Not String.IsNullOrEmpty(Forder) Then
                IO.Directory.Delete(Forder, True)
            End If
            If Not String.IsNullOrEmpty(Forder) Then
                CLS_Process.WriteOnLog(String.Format("[{1}] Eliminando directorio de archivo [{0}]", Forder, DateTime.Now.ToLocalTime))
            End If
            If Not String.IsNullOrEmpty(File) Then
                IO.Directory.Delete(File)
            End If
            If Not String.IsNullOrEmpty(File) Then
                CLS_Process.WriteOnLog(String.Format("[{1}] Eliminado Archivo [{0}]", File, DateTime.Now.ToLocalTime))
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("DeleteByReserve:{0}", ex.Message))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses DNS resolution of the vendor host as the connectivity test. Any lookup failure counts
    ''' as offline.
    ''' </summary>
    Function IsConectedToInternet() As Boolean
        Try
            Net.Dns.GetHostEntry("www.vendor.example")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub RibbonControl_Click(sender As Object, e As EventArgs) Handles RibbonControl.Click

    End Sub

    ''' <summary>
    ''' The button is shown only when FindSatellite found a bulletin URL. Process.Start opens the
    ''' URL with the system's default handler, and errors are ignored.
    ''' </summary>
    Private Sub BoletinSimpleButton_Click(sender As Object, e As EventArgs) Handles BoletinSimpleButton.Click
        Try
            If Not String.IsNullOrEmpty(InstalacionInfo.URLBoletin) Then
                Process.Start(InstalacionInfo.URLBoletin)
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
