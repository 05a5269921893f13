Imports System.IO
Imports Ionic.Zip
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports Xunit

' The step table and the paths are shared by every CLS_Process, so these tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests the update wizard's step table and its file handling. CLS_Process keeps shared state in
''' ProcessTable, StatusImageCollection, PathFiles and SatelliteInfo, so each test refills the table
''' with FillDefaultSteps (six download steps) or FillDefaultStepsUpdate (nine update steps). A
''' step's status is read back as the bytes of its status image. The file tests build a temporary
''' install with PrepareUpdate, drive xCNC280010.unZipFile or Downloaded, and then check the main
''' folder, the backup zip and the step statuses.
''' </summary>
Public Class UpdateRulesTests

    ''' <summary>
    ''' xUnit builds the class anew for each test, so the shared icon collection is set again before
    ''' every test.
    ''' </summary>
    Public Sub New()
        ' One plain colour per status, in the order of StatusStepType.
        Dim Icons As New DevExpress.Utils.ImageCollection()
        ' The four colours take image indexes 0 to 3. Distinct colours give distinct images, so
        ' each status has its own bytes.
        For Each c In {Color.Gray, Color.Yellow, Color.Green, Color.Red}
            Dim b As New Bitmap(4, 4)
            Using g = Graphics.FromImage(b)
                g.Clear(c)
            End Using
            Icons.AddImage(b)
        Next
        CLS_Process.StatusImageCollection = Icons
    End Sub

    ''' <summary>
    ''' Steps are numbered from 1, so step n sits at row n - 1.
    ''' </summary>
    Private Shared Function Row(ByVal StepNumber As Integer) As DataRow
        Return CLS_Process.ProcessTable.Rows(StepNumber - 1)
    End Function

    Private Shared Sub AssertStatus(ByVal Expected As CLS_Process.StatusStepType, ByVal StepNumber As Integer)
        ' Estatus holds the image as bytes, so two byte arrays are compared element by element.
        Assert.Equal(CLS_Process.GetImageFromCollection(Expected), CType(Row(StepNumber)("Estatus"), Byte()))
    End Sub

    <Fact>
    Public Sub ChangeStep_CompletesTheOldStep_StartsTheNewOne_AndAddsTheCommentInBrackets()
        Dim Process As New CLS_Process()
        Process.FillDefaultStepsUpdate()
        ' The call uses StepType values while the asserts read rows through StepTypeUpdate, so
        ' both must name the same rows for these steps.
        Process.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DownloadSatellite, "timeout")
        AssertStatus(CLS_Process.StatusStepType._Completed, CLS_Process.StepTypeUpdate.SearchSatellite)
        AssertStatus(CLS_Process.StatusStepType._Processing, CLS_Process.StepTypeUpdate.DownloadSatellite)
        ' KillProcess, a later step the call does not name, stays Waiting.
        AssertStatus(CLS_Process.StatusStepType._Waiting, CLS_Process.StepTypeUpdate.KillProcess)
        ' The comment is stored in brackets after a leading space: "timeout" becomes " [timeout]".
        Assert.Equal(" [timeout]", Row(CLS_Process.StepTypeUpdate.DownloadSatellite)("Mensaje"))
    End Sub

    <Fact>
    Public Sub TheSameTableSwitchesBetweenTheUpdateAndTheDownloadLayouts()
        Dim Process As New CLS_Process()
        Process.FillDefaultStepsUpdate()
        ' The update layout has nine rows, and BackupFiles' ID equals its step number.
        Assert.Equal(9, CLS_Process.ProcessTable.Rows.Count)
        Assert.Equal(CInt(CLS_Process.StepTypeUpdate.BackupFiles), Row(CLS_Process.StepTypeUpdate.BackupFiles)("ID"))
        Assert.StartsWith("Respaldando", CStr(Row(CLS_Process.StepTypeUpdate.BackupFiles)("Tarea")))
        Process.FillDefaultSteps()
        ' FillDefaultSteps refills the same shared table, now with six rows.
        Assert.Equal(6, CLS_Process.ProcessTable.Rows.Count)
        ' The last download step is reached by its position, though its ID is 9.
        Assert.Equal(9, Row(CLS_Process.StepType.DeleteZip)("ID"))
        Assert.Equal("Eliminar Zip", Row(CLS_Process.StepType.DeleteZip)("Tarea"))
    End Sub

    <Fact>
    Public Sub AnInterruptedStep_ShowsTheErrorAndOnlyItsMessage()
        Dim Process As New CLS_Process()
        Process.FillDefaultSteps()
        Process.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DownloadSatellite, "Descargando...")
        ' InterruptStep replaces the message instead of appending to it, so the earlier
        ' "Descargando..." is gone.
        Process.InterruptStep(CLS_Process.StepType.DownloadSatellite, "[Error en la descarga...]")
        AssertStatus(CLS_Process.StatusStepType._Error, CLS_Process.StepType.DownloadSatellite)
        Assert.Equal("[Error en la descarga...]", Row(CLS_Process.StepType.DownloadSatellite)("Mensaje"))
        ' CancelOnStep also marks its step as Error.
        Process.CancelOnStep(CLS_Process.StepType.UnzipSatellite, "Cancelado por Usuario")
        AssertStatus(CLS_Process.StatusStepType._Error, CLS_Process.StepType.UnzipSatellite)
    End Sub

    <Fact>
    Public Sub AStepOutsideTheTable_IsAnError_AndOnlyStepSevenLetsTheWizardGoOn()
        Dim Process As New CLS_Process()
        Process.FillDefaultSteps()
        ' DeleteZip is the sixth and last row of the download table, so moving on to step 7 throws
        ' an Exception whose message starts with "ChangeStep:".
        Dim ex = Assert.Throws(Of Exception)(Sub() Process.ChangeStep(CLS_Process.StepType.DeleteZip, CLS_Process.StatusStepType._Completed, CType(7, CLS_Process.StepType), ""))
        Assert.StartsWith("ChangeStep:", ex.Message)
        ' isFinished(7) is True, while the step number of the update DeleteZip gives False.
        Assert.True(Process.isFinished(7))
        Assert.False(Process.isFinished(CLS_Process.StepTypeUpdate.DeleteZip))
    End Sub

    ''' <summary>An installed satellite (Demo.exe "old", Other.dll) and its downloaded Demo.zip, under a new folder.</summary>
    Private Shared Function PrepareUpdate(ByVal ZipContents As Action(Of String)) As String
        ' A GUID folder under the temp path keeps each test's files apart. The tests remove it at
        ' the end with Directory.Delete.
        Dim Root = Path.Combine(Path.GetTempPath(), "chknet-" & Guid.NewGuid().ToString("N"))
        Dim Main = Path.Combine(Root, "main")
        Directory.CreateDirectory(Main)
        File.WriteAllText(Path.Combine(Main, "Demo.exe"), "old")
        File.WriteAllText(Path.Combine(Main, "Other.dll"), "other")
        CLS_Process.PathFiles.MainPath = Main
        ' The download folder ends with a separator because the zip name is appended by plain
        ' concatenation.
        CLS_Process.PathFiles.DownloadFullFolderName = Path.Combine(Root, "Downloads") & Path.DirectorySeparatorChar
        CLS_Process.PathFiles.DownloadFullFileName = CLS_Process.PathFiles.DownloadFullFolderName & "Demo.zip"
        CLS_Process.PathFiles.BakupFullFolderName = Path.Combine(Root, "VersionAnterior", "BackUp_1.0.0.0")
        ' The backup zip sits beside its folder and is named as the folder plus ".zip".
        CLS_Process.PathFiles.BackupFullFileName = CLS_Process.PathFiles.BakupFullFolderName & ".zip"
        Directory.CreateDirectory(CLS_Process.PathFiles.DownloadFullFolderName)
        ' The caller writes the downloaded zip here, so each test can supply a valid, unreadable
        ' or truncated archive.
        ZipContents(CLS_Process.PathFiles.DownloadFullFileName)
        CLS_Process.SatelliteInfo = New CLS_SatelliteInfo()
        ' Where a finished download leaves the steps.
        Dim Process As New CLS_Process()
        Process.FillDefaultStepsUpdate()
        Process.ChangeStep(CLS_Process.StepType.SearchSatellite, CLS_Process.StatusStepType._Completed, CLS_Process.StepType.DownloadSatellite, "Descargando...")
        Return Root
    End Function

    <Fact>
    Public Sub AnUpdate_BacksUpTheInstalledFilesBeforeReplacingThem()
        ' The new version replaces Demo.exe and adds Leeme.txt. Other.dll is not in the zip.
        Dim Root = PrepareUpdate(Sub(z)
                                     Using zip As New ZipFile()
                                         zip.AddEntry("Demo.exe", "new")
                                         zip.AddEntry("Leeme.txt", "notes")
                                         zip.Save(z)
                                     End Using
                                 End Sub)
        Using Wizard As New xCNC280010 With {.SatelliteName = "Demo", .SatelliteVersion = "1.1.0.0", .Result = True}
            Wizard.unZipFile()
        End Using
        Dim Main = CLS_Process.PathFiles.MainPath
        Assert.Equal("new", File.ReadAllText(Path.Combine(Main, "Demo.exe")))
        Assert.Equal("notes", File.ReadAllText(Path.Combine(Main, "Leeme.txt")))
        Assert.Equal("other", File.ReadAllText(Path.Combine(Main, "Other.dll")))
        ' Only the installed files the new version replaces are kept, zipped; the loose copies are removed.
        Using Backup = ZipFile.Read(CLS_Process.PathFiles.BackupFullFileName)
            ' Entries are compared by file name alone, skipping folder entries. Other.dll was not
            ' replaced, so it was not backed up.
            Assert.Equal({"Demo.exe"}, Backup.Entries.Where(Function(e) Not e.IsDirectory).Select(Function(e) Path.GetFileName(e.FileName)))
            Using ms As New MemoryStream()
                Backup.Entries.First(Function(e) e.FileName.EndsWith("Demo.exe")).Extract(ms)
                ' The backed-up Demo.exe still holds the old content.
                Assert.Equal("old", Text.Encoding.UTF8.GetString(ms.ToArray()))
            End Using
        End Using
        ' After zipping, the loose backup folder and the downloaded zip are both gone, and all
        ' nine update steps are Completed.
        Assert.False(Directory.Exists(CLS_Process.PathFiles.BakupFullFolderName))
        Assert.False(File.Exists(CLS_Process.PathFiles.DownloadFullFileName))
        For StepNumber = 1 To 9
            AssertStatus(CLS_Process.StatusStepType._Completed, StepNumber)
        Next
        Directory.Delete(Root, True)
    End Sub

    <Fact>
    Public Sub ACheckRetriedOnce_EndsTheUpdateOnce()
        Dim Root = PrepareUpdate(Sub(z)
                                     Using zip As New ZipFile()
                                         zip.AddEntry("Demo.exe", "new")
                                         zip.Save(z)
                                     End Using
                                 End Sub)
        ' Asked whether to retry the check, the user says Yes once, then No.
        Dim Answers As New Queue(Of DialogResult)({DialogResult.Yes, DialogResult.No})
        ' A WinForms timer ticks on this thread's message loop, which keeps running while a modal
        ' message box is shown, so the box can be answered from the same thread.
        Using Tick As New Windows.Forms.Timer With {.Interval = 150}
            AddHandler Tick.Tick, Sub()
                                      ' Takes the last open form whose type name contains
                                      ' MessageBox and that has no answer yet. Setting
                                      ' DialogResult on a modal form closes it.
                                      Dim Box = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.GetType().Name.Contains("MessageBox") AndAlso f.DialogResult = DialogResult.None)
                                      ' Each box gets the next queued answer. Once the queue is
                                      ' empty, later boxes are left alone.
                                      If Box IsNot Nothing AndAlso Answers.Count > 0 Then Box.DialogResult = Answers.Dequeue()
                                  End Sub
            Tick.Start()
            Using Wizard As New xCNC280010 With {.SatelliteName = "Demo", .SatelliteVersion = "1.1.0.0", .Result = False}
                Wizard.unZipFile()
            End Using
        End Using
        ' An empty queue shows both answers were used, Yes to retry and then No, and DeleteZip
        ' still ends Completed.
        Assert.Empty(Answers)
        AssertStatus(CLS_Process.StatusStepType._Completed, CLS_Process.StepTypeUpdate.DeleteZip)
        Directory.Delete(Root, True)
    End Sub

    <Fact>
    Public Sub AnUpdateWhoseZipCannotBeRead_ReplacesNothing()
        ' A file that is not a zip must make unZipFile throw an Exception starting "unZipFile:"
        ' before anything is replaced or backed up. MoveFiles stays Waiting.
        Dim Root = PrepareUpdate(Sub(z) File.WriteAllText(z, "not a zip"))
        Using Wizard As New xCNC280010 With {.SatelliteName = "Demo", .SatelliteVersion = "1.1.0.0", .Result = True}
            Dim ex = Assert.Throws(Of Exception)(Sub() Wizard.unZipFile())
            Assert.StartsWith("unZipFile:", ex.Message)
        End Using
        Assert.Equal("old", File.ReadAllText(Path.Combine(CLS_Process.PathFiles.MainPath, "Demo.exe")))
        Assert.False(File.Exists(CLS_Process.PathFiles.BackupFullFileName))
        AssertStatus(CLS_Process.StatusStepType._Waiting, CLS_Process.StepTypeUpdate.MoveFiles)
        Directory.Delete(Root, True)
    End Sub

    <Fact>
    Public Sub ADownloadThatFailsMidway_IsNotInstalled_AndItsPartialFileIsDropped()
        Dim Root = PrepareUpdate(Sub(z)
                                     ' 64 KiB of seeded random bytes barely compress, so cutting
                                     ' the saved file in half loses part of the entry data and the
                                     ' zip's central directory at its end.
                                     Dim Data(65535) As Byte
                                     Call New Random(1).NextBytes(Data)
                                     Using zip As New ZipFile()
                                         zip.AddEntry("Demo.exe", Data)
                                         zip.Save(z)
                                     End Using
                                     Dim Bytes = File.ReadAllBytes(z)
                                     File.WriteAllBytes(z, Bytes.Take(Bytes.Length \ 2).ToArray())
                                 End Sub)
        Using Wizard As New xCNC280010 With {.SatelliteName = "Demo", .SatelliteVersion = "1.1.0.0", .Result = True}
            ' Downloaded is called as a completed-download handler whose error is a WebException,
            ' as when the connection drops midway. It must install nothing and must delete the
            ' partial file.
            Wizard.Downloaded(Nothing, New ComponentModel.AsyncCompletedEventArgs(New Net.WebException("The connection was closed."), False, Nothing))
        End Using
        Assert.Equal("old", File.ReadAllText(Path.Combine(CLS_Process.PathFiles.MainPath, "Demo.exe")))
        Assert.False(File.Exists(CLS_Process.PathFiles.DownloadFullFileName))
        Directory.Delete(Root, True)
    End Sub

End Class
