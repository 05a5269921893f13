Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing
Imports LORVAVEX.PROCNASA.Data
Imports LORVAVEX.PROCNASA.Data.ProcAsoc
Imports LORVAVEX.PROCNASA.Data.GeneralTables
Imports LORVAVEX.PROCNASA.Data.Actualizacion
Imports LORVAVEX.PROCNASA.Data.GeneralTables.ProgressTableDataTable


Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCNC280010
    Inherits eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCNC280010))
        Me.InstallWizardControl = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.BoletinSimpleButton = New DevExpress.XtraEditors.SimpleButton()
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
        Me.InstallWizardControl.Text = "Asistente de actualizacion de  Satellite"
        Me.InstallWizardControl.WizardStyle = DevExpress.XtraWizard.WizardStyle.WizardAero
        '
        'WelcomeWizardPage1
        '
        Me.WelcomeWizardPage1.Controls.Add(Me.BoletinSimpleButton)
        Me.WelcomeWizardPage1.Controls.Add(Me.WelcomeLabelControl)
        Me.WelcomeWizardPage1.Name = "WelcomeWizardPage1"
        Me.WelcomeWizardPage1.Size = New System.Drawing.Size(570, 231)
        '
        'BoletinSimpleButton
        '
        Me.BoletinSimpleButton.ImageOptions.Image = My.Resources.Resources.information_32x32
        Me.BoletinSimpleButton.Location = New System.Drawing.Point(472, 182)
        Me.BoletinSimpleButton.Name = "BoletinSimpleButton"
        Me.BoletinSimpleButton.Size = New System.Drawing.Size(90, 43)
        ToolTipTitleItem1.Text = "Boletin"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Redirecciona a un recurso en la red con mas informacion sobre la actualizacion a " &
    "instalar."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.BoletinSimpleButton.SuperTip = SuperToolTip1
        Me.BoletinSimpleButton.TabIndex = 1
        Me.BoletinSimpleButton.Text = "Boletin"
        Me.BoletinSimpleButton.Visible = False
        '
        'WelcomeLabelControl
        '
        Me.WelcomeLabelControl.Appearance.Font = New System.Drawing.Font("Tahoma", 8.5!)
        Me.WelcomeLabelControl.Appearance.Options.UseFont = True
        Me.WelcomeLabelControl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.WelcomeLabelControl.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.WelcomeLabelControl.LineStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.WelcomeLabelControl.LineVisible = True
        Me.WelcomeLabelControl.Location = New System.Drawing.Point(0, 3)
        Me.WelcomeLabelControl.Name = "WelcomeLabelControl"
        Me.WelcomeLabelControl.Size = New System.Drawing.Size(443, 52)
        Me.WelcomeLabelControl.TabIndex = 0
        Me.WelcomeLabelControl.Text = "El siguiente asistente le apoyara en el proceso de actualización  del Satellite {0" &
    "}." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Presione Actualizar  para iniciar el proceso de: Búsqueda, Descarga e A" &
    "ctualizar el  Satellite." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{1}"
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
        Me.IdGridColumn.Visible = True
        Me.IdGridColumn.VisibleIndex = 0
        Me.IdGridColumn.Width = 62
        '
        'TareaGridColumn
        '
        Me.TareaGridColumn.Caption = "Tarea"
        Me.TareaGridColumn.FieldName = "Tarea"
        Me.TareaGridColumn.Name = "TareaGridColumn"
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
        Me.ProcesoGridColumn.Visible = True
        Me.ProcesoGridColumn.VisibleIndex = 3
        Me.ProcesoGridColumn.Width = 183
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        Me.RepositoryItemProgressBar2.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.RepositoryItemProgressBar2.ShowTitle = True
        '
        'MensajeGridColumn
        '
        Me.MensajeGridColumn.Caption = "Mensaje"
        Me.MensajeGridColumn.FieldName = "Mensaje"
        Me.MensajeGridColumn.Name = "MensajeGridColumn"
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
        'xCNC280010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 479)
        Me.ControlBox = False
        Me.Name = "xCNC280010"
        Me.Text = "Asistente de Actualización  Satellite"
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
    Friend WithEvents WelcomeLabelControl As LabelControl
    Friend WithEvents CompletationLabelControl As LabelControl
    Friend WithEvents BoletinSimpleButton As SimpleButton
End Class
End Namespace
