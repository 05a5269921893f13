Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms

''' <summary>
''' Opens the Chk_Net dialogs the way their host does: compares the satellites the products service offers
''' for this installation's project (Projects.sys) with the ones installed here (Producto.xml), installs a
''' missing one with xCNC270010 and updates an older one with xCNC280010, then records the new version.
''' Usage: ChkNetExample.exe [--auto] [install|update NAME VERSION]
''' --auto presses the wizard's buttons and answers its message boxes (to watch a run under Xvfb), and
''' prints the steps when each dialog closes.
''' </summary>
Public Module Program

    Private Auto As Boolean

    <STAThread>
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Auto = args.Contains("--auto")
        Dim Rest = args.Where(Function(a) a <> "--auto").ToArray()
        Dim Projects = New CLS_Project().DeserializeProjects()
        Dim Project As CLS_ProjectInfo = If(Projects?.FirstOrDefault(), New CLS_ProjectInfo())
        If Rest.Length = 3 Then
            RunDialog(Rest(0) = "update", Rest(1), Rest(2), Project)
            Return
        End If

        Dim Installed = If(CType(CLS_ProductsProcess.LoadXML(), List(Of CLS_ProductsProcess.SateliteInfo)), New List(Of CLS_ProductsProcess.SateliteInfo))
        Dim Offered = CLS_ProductsProcess.GetProducts(Project)
        If Offered Is Nothing Then
            Console.WriteLine("The products service offers no satellite.")
            Return
        End If
        For Each Product In Offered
            Dim Current = Installed.FirstOrDefault(Function(s) s.NameSatelite = Product.Name)
            If Current IsNot Nothing AndAlso Current.VersionSatelite = Product.Version Then
                Console.WriteLine("{0} {1}: up to date", Product.Name, Product.Version)
                Continue For
            End If
            Console.WriteLine("{0}: installed {1}, offered {2}", Product.Name, If(Current?.VersionSatelite, "none"), Product.Version)
            If RunDialog(Current IsNot Nothing, Product.Name, Product.Version, Project) Then
                If Current Is Nothing Then
                    Current = New CLS_ProductsProcess.SateliteInfo With {.NameSatelite = Product.Name}
                    Installed.Add(Current)
                End If
                Current.VersionSatelite = Product.Version
                CLS_ProductsProcess.SaveXML(Installed)
            End If
        Next
    End Sub

    ''' <summary>Opens the install (or update) dialog for that satellite; True when its last step ended.</summary>
    Private Function RunDialog(ByVal Update As Boolean, ByVal Name As String, ByVal Version As String, ByVal Project As CLS_ProjectInfo) As Boolean
        Dim Dialog As Form
        If Update Then
            Dialog = New xCNC280010 With {.SatelliteName = Name, .SatelliteVersion = Version, .ProyectName = Project}
        Else
            Dialog = New xCNC270010 With {.SatelliteName = Name, .SatelliteVersion = Version, .ProyectName = Project}
        End If
        If Auto Then
            Dim Driver As New AutoDriver(Dialog)
        End If
        Dialog.ShowDialog()
        Dialog.Dispose()
        Dim Table = CLS_Process.ProcessTable
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return False
        Console.WriteLine("{0} {1} {2}:", If(Update, "xCNC280010", "xCNC270010"), Name, Version)
        For Each Row As DataRow In Table.Rows
            Console.WriteLine("  {0,2} {1,-42} {2,3}% {3}", Row("ID"), Row("Tarea"), Row("Proceso"), Row("Mensaje"))
        Next
        Dim Last = Table.Rows(Table.Rows.Count - 1)
        Return CInt(Last("Proceso")) = 100
    End Function

    ''' <summary>
    ''' For an unattended run: presses Next on the welcome page, answers each message box (printing its
    ''' title) with No/OK, moves on through the wizard while it allows it and closes the dialog once its
    ''' steps have stood still for a few seconds.
    ''' </summary>
    Private Class AutoDriver
        Private ReadOnly Dialog As Form
        Private WithEvents Ticker As New Timer With {.Interval = 250}
        Private Started As Boolean
        Private LastChange As Date = Date.Now
        Private LastTable As String = ""

        Public Sub New(ByVal Dialog As Form)
            Me.Dialog = Dialog
            AddHandler Dialog.Shown, Sub() Ticker.Start()
            AddHandler Dialog.FormClosed, Sub() Ticker.Stop()
        End Sub

        Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
            For Each Box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                Console.WriteLine("  [message box] {0}", Box.Text)
                Box.DialogResult = DialogResult.No
                Return
            Next
            Dim Wizard = FindWizard(Dialog)
            If Wizard Is Nothing Then Return
            Dim Snapshot = If(CLS_Process.ProcessTable Is Nothing, "", String.Join("|", CLS_Process.ProcessTable.Rows.Cast(Of DataRow).Select(Function(r) String.Concat(r("Proceso"), r("Mensaje")))))
            If Snapshot <> LastTable Then LastTable = Snapshot : LastChange = Date.Now
            If Not Started Then
                Started = True
                Wizard.PerformNext()
            ElseIf Wizard.NextButton.Enabled Then
                Wizard.PerformNext()
            ElseIf (Date.Now - LastChange).TotalSeconds > 4 Then
                Dialog.Close()
            End If
        End Sub

        Private Shared Function FindWizard(ByVal Parent As Control) As DevExpress.XtraWizard.WizardControl
            For Each Child As Control In Parent.Controls
                Dim Found = If(TryCast(Child, DevExpress.XtraWizard.WizardControl), FindWizard(Child))
                If Found IsNot Nothing Then Return Found
            Next
            Return Nothing
        End Function
    End Class

End Module
