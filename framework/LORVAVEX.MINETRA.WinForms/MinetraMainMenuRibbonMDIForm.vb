Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

''' <summary>
''' Base of a program's main window: an MDI container with the main ribbon, the application menu,
''' a tool bar on the right and a status bar with the signed-in user, the program and the program
''' message. The derived designer fills the ribbon pages and the image collections.
''' </summary>
Public Class MinetraMainMenuRibbonMDIForm
    Inherits RibbonForm

    ''' <summary>False while an option runs; a click that arrives meanwhile is dropped.</summary>
    Public bEnableEvents As Boolean = True

    Public WithEvents RibbonControl As RibbonControl
    Public WithEvents RibbonStatusBar As RibbonStatusBar
    Public MainApplicationMenu As ApplicationMenu
    Public LargeImage As DevExpress.Utils.ImageCollection
    Public SmallImageStatus As DevExpress.Utils.ImageCollection
    Public MainDefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
    Public XtraMinetraToolBar1 As Controls.XtraMinetraToolBar
    Public WithEvents UserBarStaticItem As BarStaticItem
    Public WithEvents SystemBarStaticItem As BarStaticItem
    Public WithEvents ProgramMessageBarStaticItem As BarStaticItem

    Public Sub New()
        MyBase.New()
        Me.RibbonControl = New RibbonControl()
        Me.RibbonStatusBar = New RibbonStatusBar()
        Me.MainApplicationMenu = New ApplicationMenu()
        Me.LargeImage = New DevExpress.Utils.ImageCollection()
        Me.SmallImageStatus = New DevExpress.Utils.ImageCollection()
        Me.MainDefaultLookAndFeel = New DevExpress.LookAndFeel.DefaultLookAndFeel()
        Me.XtraMinetraToolBar1 = New Controls.XtraMinetraToolBar()
        Me.UserBarStaticItem = New BarStaticItem() With {.Name = "UserBarStaticItem"}
        Me.SystemBarStaticItem = New BarStaticItem() With {.Name = "SystemBarStaticItem"}
        Me.ProgramMessageBarStaticItem = New BarStaticItem() With {.Name = "ProgramMessageBarStaticItem"}

        Me.SuspendLayout()
        Me.IsMdiContainer = True
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Items.AddRange(New BarItem() {Me.UserBarStaticItem, Me.SystemBarStaticItem, Me.ProgramMessageBarStaticItem})
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        Me.MainApplicationMenu.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.ItemLinks.Add(Me.UserBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.SystemBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.ProgramMessageBarStaticItem)
        Me.XtraMinetraToolBar1.Name = "XtraMinetraToolBar1"
        Me.XtraMinetraToolBar1.Dock = DockStyle.Right
        Me.Controls.Add(Me.XtraMinetraToolBar1)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.Ribbon = Me.RibbonControl
        Me.StatusBar = Me.RibbonStatusBar
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Shows a message in the status bar and repaints it at once.</summary>
    Public Sub SetProgramMessage(ByVal Message As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf SetProgramMessage), Message)
            Exit Sub
        End If
        Me.ProgramMessageBarStaticItem.Caption = Message
        Me.RibbonStatusBar.Refresh()
    End Sub

    Private Sub MinetraMainMenuRibbonMDIForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If PROCNASA.GLOBAL.gUsuario IsNot Nothing Then
            Me.UserBarStaticItem.Caption = String.Format("{0} ({1})", PROCNASA.GLOBAL.gUsuario.Nombre, PROCNASA.GLOBAL.gUsuario.Login)
        End If
        Me.SystemBarStaticItem.Caption = String.Format("{0} {1}", PROCNASA.GLOBAL.SateliteProductName, PROCNASA.GLOBAL.SateliteProductVersion).Trim
    End Sub

End Class
