Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCNC270010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
        
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
        
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCNC270010))
        Me.InstallWizardControl = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.WelcomeLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.InstallWizardPage = New DevExpress.XtraWizard.WizardPage()
        Me.ProcessGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ProcessGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TareaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EstatusGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.ProcesoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.MensajeGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CompletionWizardPage1 = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.CompletationLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.StatusImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InstallWizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InstallWizardControl.SuspendLayout()
        Me.WelcomeWizardPage1.SuspendLayout()
        Me.InstallWizardPage.SuspendLayout()
        CType(Me.ProcessGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CompletionWizardPage1.SuspendLayout()
        CType(Me.StatusImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(630, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.InstallWizardControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(630, 399)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "1412975925_Revert.png")
        '
        'InstallWizardControl
        '
        Me.InstallWizardControl.Controls.Add(Me.WelcomeWizardPage1)
        Me.InstallWizardControl.Controls.Add(Me.InstallWizardPage)
        Me.InstallWizardControl.Controls.Add(Me.CompletionWizardPage1)
        Me.InstallWizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InstallWizardControl.Location = New System.Drawing.Point(0, 0)
        Me.InstallWizardControl.Name = "InstallWizardControl"
        Me.InstallWizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomeWizardPage1, Me.InstallWizardPage, Me.CompletionWizardPage1})
        Me.InstallWizardControl.Size = New System.Drawing.Size(630, 399)
        Me.InstallWizardControl.Text = "Asistente de Instalacion de Satellite"
        Me.InstallWizardControl.WizardStyle = DevExpress.XtraWizard.WizardStyle.WizardAero
        '
        'WelcomeWizardPage1
        '
        Me.WelcomeWizardPage1.Controls.Add(Me.WelcomeLabelControl)
        Me.WelcomeWizardPage1.Name = "WelcomeWizardPage1"
        Me.WelcomeWizardPage1.Size = New System.Drawing.Size(570, 231)
        '
        'WelcomeLabelControl
        '
        Me.WelcomeLabelControl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.WelcomeLabelControl.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.WelcomeLabelControl.LineStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.WelcomeLabelControl.LineVisible = True
        Me.WelcomeLabelControl.Location = New System.Drawing.Point(0, 3)
        Me.WelcomeLabelControl.Name = "WelcomeLabelControl"
        Me.WelcomeLabelControl.Size = New System.Drawing.Size(438, 26)
        Me.WelcomeLabelControl.TabIndex = 0
        Me.WelcomeLabelControl.Text = "El siguiente asistente le apoyara en el proceso de instalación del Satellite {0}." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Presione Instalar para iniciar el proceso de: Búsqueda, Descarga" & _
    " e Instalación del Satellite."
        '
        'InstallWizardPage
        '
        Me.InstallWizardPage.AllowBack = False
        Me.InstallWizardPage.Controls.Add(Me.ProcessGridControl)
        Me.InstallWizardPage.Name = "InstallWizardPage"
        Me.InstallWizardPage.Size = New System.Drawing.Size(570, 231)
        Me.InstallWizardPage.Text = "Proceso de Instalación"
        '
        'ProcessGridControl
        '
        Me.ProcessGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProcessGridControl.Location = New System.Drawing.Point(0, 0)
        Me.ProcessGridControl.MainView = Me.ProcessGridView
        Me.ProcessGridControl.MenuManager = Me.RibbonControl
        Me.ProcessGridControl.Name = "ProcessGridControl"
        Me.ProcessGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar2, Me.RepositoryItemPictureEdit1})
        Me.ProcessGridControl.Size = New System.Drawing.Size(570, 231)
        Me.ProcessGridControl.TabIndex = 0
        Me.ProcessGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ProcessGridView})
        '
        'ProcessGridView
        '
        Me.ProcessGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IdGridColumn, Me.TareaGridColumn, Me.EstatusGridColumn, Me.ProcesoGridColumn, Me.MensajeGridColumn})
        Me.ProcessGridView.GridControl = Me.ProcessGridControl
        Me.ProcessGridView.Name = "ProcessGridView"
        Me.ProcessGridView.OptionsView.ShowGroupPanel = False
        '
        'IdGridColumn
        '
        Me.IdGridColumn.Caption = "No."
        Me.IdGridColumn.FieldName = "ID"
        Me.IdGridColumn.Name = "IdGridColumn"
        Me.IdGridColumn.OptionsColumn.AllowEdit = False
        Me.IdGridColumn.OptionsColumn.ReadOnly = True
        Me.IdGridColumn.Visible = True
        Me.IdGridColumn.VisibleIndex = 0
        Me.IdGridColumn.Width = 62
        '
        'TareaGridColumn
        '
        Me.TareaGridColumn.Caption = "Tarea"
        Me.TareaGridColumn.FieldName = "Tarea"
        Me.TareaGridColumn.Name = "TareaGridColumn"
        Me.TareaGridColumn.OptionsColumn.AllowEdit = False
        Me.TareaGridColumn.OptionsColumn.ReadOnly = True
        Me.TareaGridColumn.Visible = True
        Me.TareaGridColumn.VisibleIndex = 1
        Me.TareaGridColumn.Width = 183
        '
        'EstatusGridColumn
        '
        Me.EstatusGridColumn.Caption = "Estatus"
        Me.EstatusGridColumn.ColumnEdit = Me.RepositoryItemPictureEdit1
        Me.EstatusGridColumn.FieldName = "Estatus"
        Me.EstatusGridColumn.Name = "EstatusGridColumn"
        Me.EstatusGridColumn.OptionsColumn.AllowEdit = False
        Me.EstatusGridColumn.OptionsColumn.ReadOnly = True
        Me.EstatusGridColumn.Visible = True
        Me.EstatusGridColumn.VisibleIndex = 2
        Me.EstatusGridColumn.Width = 183
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'ProcesoGridColumn
        '
        Me.ProcesoGridColumn.Caption = "Proceso"
        Me.ProcesoGridColumn.ColumnEdit = Me.RepositoryItemProgressBar2
        Me.ProcesoGridColumn.FieldName = "Proceso"
        Me.ProcesoGridColumn.Name = "ProcesoGridColumn"
        Me.ProcesoGridColumn.OptionsColumn.AllowEdit = False
        Me.ProcesoGridColumn.OptionsColumn.ReadOnly = True
        Me.ProcesoGridColumn.Visible = True
        Me.ProcesoGridColumn.VisibleIndex = 3
        Me.ProcesoGridColumn.Width = 183
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        Me.RepositoryItemProgressBar2.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.RepositoryItemProgressBar2.ShowTitle = True
        '
        'MensajeGridColumn
        '
        Me.MensajeGridColumn.Caption = "Mensaje"
        Me.MensajeGridColumn.FieldName = "Mensaje"
        Me.MensajeGridColumn.Name = "MensajeGridColumn"
        Me.MensajeGridColumn.OptionsColumn.AllowEdit = False
        Me.MensajeGridColumn.OptionsColumn.ReadOnly = True
        Me.MensajeGridColumn.Visible = True
        Me.MensajeGridColumn.VisibleIndex = 4
        Me.MensajeGridColumn.Width = 184
        '
        'CompletionWizardPage1
        '
        Me.CompletionWizardPage1.AllowBack = False
        Me.CompletionWizardPage1.Controls.Add(Me.CompletationLabelControl)
        Me.CompletionWizardPage1.Name = "CompletionWizardPage1"
        Me.CompletionWizardPage1.Size = New System.Drawing.Size(570, 231)
        '
        'CompletationLabelControl
        '
        Me.CompletationLabelControl.AllowHtmlString = True
        Me.CompletationLabelControl.Appearance.Options.UseTextOptions = True
        Me.CompletationLabelControl.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.CompletationLabelControl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.CompletationLabelControl.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.CompletationLabelControl.LineStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.CompletationLabelControl.LineVisible = True
        Me.CompletationLabelControl.Location = New System.Drawing.Point(0, 3)
        Me.CompletationLabelControl.Name = "CompletationLabelControl"
        Me.CompletationLabelControl.Size = New System.Drawing.Size(387, 85)
        Me.CompletationLabelControl.TabIndex = 0
        Me.CompletationLabelControl.Text = resources.GetString("CompletationLabelControl.Text")
        '
        'StatusImageCollection
        '
        Me.StatusImageCollection.ImageStream = CType(resources.GetObject("StatusImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.StatusImageCollection.Images.SetKeyName(0, "if_None.png")
        Me.StatusImageCollection.Images.SetKeyName(1, "if_Wait.png")
        Me.StatusImageCollection.Images.SetKeyName(2, "if_Chek.png")
        Me.StatusImageCollection.Images.SetKeyName(3, "if_Error.png")
        '
        'xCNC270010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 479)
        Me.ControlBox = False
        Me.Name = "xCNC270010"
        Me.Text = "Asistente de Instalacion Satellite"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InstallWizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InstallWizardControl.ResumeLayout(False)
        Me.WelcomeWizardPage1.ResumeLayout(False)
        Me.WelcomeWizardPage1.PerformLayout()
        Me.InstallWizardPage.ResumeLayout(False)
        CType(Me.ProcessGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CompletionWizardPage1.ResumeLayout(False)
        Me.CompletionWizardPage1.PerformLayout()
        CType(Me.StatusImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InstallWizardControl As DevExpress.XtraWizard.WizardControl
    Friend WithEvents WelcomeWizardPage1 As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents InstallWizardPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents ProcessGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ProcessGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CompletionWizardPage1 As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents IdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TareaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EstatusGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProcesoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MensajeGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Private WithEvents StatusImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents WelcomeLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CompletationLabelControl As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
