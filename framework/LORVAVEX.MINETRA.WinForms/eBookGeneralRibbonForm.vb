Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

''' <summary>
''' Base of the program's ribbon windows: a ribbon on top, a client panel that holds the screen's
''' controls and a status bar with the form's name and the program message. The derived designers
''' fill RibbonControl and ClientPanel; the flags bStart and bEnableEvents guard their handlers.
''' </summary>
Public Class eBookGeneralRibbonForm
    Inherits RibbonForm

    ''' <summary>False while a handler runs; guarded handlers do nothing meanwhile.</summary>
    Public bEnableEvents As Boolean = True
    ''' <summary>True until the form's first load/activation has run.</summary>
    Public bStart As Boolean = True

    Public WithEvents RibbonControl As RibbonControl
    Public WithEvents RibbonStatusBar As RibbonStatusBar
    Public WithEvents ClientPanel As DevExpress.XtraEditors.PanelControl
    Public GeneralSmallImageCollection As DevExpress.Utils.ImageCollection
    Public RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Public WithEvents FormNameBarStaticItem As BarStaticItem
    Public WithEvents ProgramMessageBarStaticItem As BarStaticItem

    Public Property ProgramadorAutor As String
    Public Property ProgramadorUltimaModificación As String
    Public Property DescripcionFormulario As String
    Public Property FechaCreacionFormulario As Date
    Public Property FechaModificacionFormulario As Date
    Public Property UrlDocumentation As String

    Public Sub New()
        MyBase.New()
        Me.RibbonControl = New RibbonControl()
        Me.RibbonStatusBar = New RibbonStatusBar()
        Me.ClientPanel = New DevExpress.XtraEditors.PanelControl()
        Me.GeneralSmallImageCollection = New DevExpress.Utils.ImageCollection()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.FormNameBarStaticItem = New BarStaticItem() With {.Name = "FormNameBarStaticItem"}
        Me.ProgramMessageBarStaticItem = New BarStaticItem() With {.Name = "ProgramMessageBarStaticItem"}

        Me.SuspendLayout()
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Items.AddRange(New BarItem() {Me.FormNameBarStaticItem, Me.ProgramMessageBarStaticItem})
        Me.RibbonControl.RepositoryItems.Add(Me.RepositoryItemProgressBar1)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.ItemLinks.Add(Me.FormNameBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.ProgramMessageBarStaticItem)
        Me.ClientPanel.Name = "ClientPanel"
        Me.ClientPanel.Dock = DockStyle.Fill
        Me.Controls.Add(Me.ClientPanel)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.Ribbon = Me.RibbonControl
        Me.StatusBar = Me.RibbonStatusBar
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Shows a message in the status bar and repaints it at once, so long tasks show their step.</summary>
    Public Sub SetProgramMessage(ByVal Message As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf SetProgramMessage), Message)
            Exit Sub
        End If
        Me.ProgramMessageBarStaticItem.Caption = Message
        Me.RibbonStatusBar.Refresh()
    End Sub

    ''' <summary>
    ''' Screens that close themselves while shown as a dialog (in Load, or when an automatic run ends) dispose themselves
    ''' too. Under Mono ShowDialog then fails on the disposed form and its owner stays disabled, so while the form is
    ''' modal its disposal is left to the caller, after ShowDialog returns.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Me.Modal Then Exit Sub
        MyBase.Dispose(disposing)
    End Sub

    Private Sub eBookGeneralRibbonForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If String.IsNullOrEmpty(Me.FormNameBarStaticItem.Caption) Then Me.FormNameBarStaticItem.Caption = Me.Name
    End Sub

End Class
