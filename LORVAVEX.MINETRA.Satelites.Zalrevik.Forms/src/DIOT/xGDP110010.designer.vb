Namespace DIOT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDP110010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Descartar reemplazos de formulario para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDP110010))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.FilesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.FilesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.NoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FilePathGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FileNameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TypeGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.StatusGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OptionsGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ShowRepositoryItemButtonEdit = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.DirectorioGridColum = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.StatusRepositoryItemMarqueeProgressBar = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.StatusRepositoryItemProgressBar = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.DirectoryButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.DirectoryLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.InfoLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.LoadBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.FilesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShowRepositoryItemButtonEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusRepositoryItemMarqueeProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusRepositoryItemProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DirectoryButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DirectoryLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ImportBarButtonItem, Me.LoadBarButtonItem})
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(778, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(778, 421)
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
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.NameLabel)
        Me.LayoutControl1.Controls.Add(Me.FilesGridControl)
        Me.LayoutControl1.Controls.Add(Me.DirectoryButtonEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(778, 421)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'NameLabel
        '
        Me.NameLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NameLabel.Location = New System.Drawing.Point(12, 12)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(754, 20)
        Me.NameLabel.TabIndex = 6
        Me.NameLabel.Text = "Empresa:  RFC {0} - Razón Social: {1}"
        '
        'FilesGridControl
        '
        Me.FilesGridControl.Location = New System.Drawing.Point(12, 60)
        Me.FilesGridControl.MainView = Me.FilesGridView
        Me.FilesGridControl.MenuManager = Me.RibbonControl
        Me.FilesGridControl.Name = "FilesGridControl"
        Me.FilesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.StatusRepositoryItemMarqueeProgressBar, Me.StatusRepositoryItemProgressBar, Me.ShowRepositoryItemButtonEdit})
        Me.FilesGridControl.Size = New System.Drawing.Size(754, 349)
        Me.FilesGridControl.TabIndex = 5
        Me.FilesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.FilesGridView})
        '
        'FilesGridView
        '
        Me.FilesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.NoGridColumn, Me.FilePathGridColumn, Me.FileNameGridColumn, Me.TypeGridColumn, Me.StatusGridColumn, Me.OptionsGridColumn, Me.DirectorioGridColum})
        Me.FilesGridView.GridControl = Me.FilesGridControl
        Me.FilesGridView.GroupCount = 1
        Me.FilesGridView.Name = "FilesGridView"
        Me.FilesGridView.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.DirectorioGridColum, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'NoGridColumn
        '
        Me.NoGridColumn.Caption = "No"
        Me.NoGridColumn.FieldName = "No"
        Me.NoGridColumn.Name = "NoGridColumn"
        '
        'FilePathGridColumn
        '
        Me.FilePathGridColumn.Caption = "Ruta"
        Me.FilePathGridColumn.FieldName = "FilePath"
        Me.FilePathGridColumn.Name = "FilePathGridColumn"
        '
        'FileNameGridColumn
        '
        Me.FileNameGridColumn.Caption = "Archivo"
        Me.FileNameGridColumn.FieldName = "FileName"
        Me.FileNameGridColumn.Name = "FileNameGridColumn"
        Me.FileNameGridColumn.Visible = True
        Me.FileNameGridColumn.VisibleIndex = 0
        '
        'TypeGridColumn
        '
        Me.TypeGridColumn.Caption = "Tipo"
        Me.TypeGridColumn.FieldName = "Type"
        Me.TypeGridColumn.Name = "TypeGridColumn"
        '
        'StatusGridColumn
        '
        Me.StatusGridColumn.Caption = "Estatus"
        Me.StatusGridColumn.FieldName = "Status"
        Me.StatusGridColumn.Name = "StatusGridColumn"
        Me.StatusGridColumn.Visible = True
        Me.StatusGridColumn.VisibleIndex = 2
        '
        'OptionsGridColumn
        '
        Me.OptionsGridColumn.Caption = "Opciones"
        Me.OptionsGridColumn.ColumnEdit = Me.ShowRepositoryItemButtonEdit
        Me.OptionsGridColumn.Name = "OptionsGridColumn"
        Me.OptionsGridColumn.Visible = True
        Me.OptionsGridColumn.VisibleIndex = 1
        '
        'ShowRepositoryItemButtonEdit
        '
        Me.ShowRepositoryItemButtonEdit.AutoHeight = False
        Me.ShowRepositoryItemButtonEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Ver registros", -1, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.ShowRepositoryItemButtonEdit.Name = "ShowRepositoryItemButtonEdit"
        Me.ShowRepositoryItemButtonEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'DirectorioGridColum
        '
        Me.DirectorioGridColum.Caption = "Directorio"
        Me.DirectorioGridColum.FieldName = "Directorio"
        Me.DirectorioGridColum.Name = "DirectorioGridColum"
        Me.DirectorioGridColum.Visible = True
        Me.DirectorioGridColum.VisibleIndex = 1
        '
        'StatusRepositoryItemMarqueeProgressBar
        '
        Me.StatusRepositoryItemMarqueeProgressBar.Name = "StatusRepositoryItemMarqueeProgressBar"
        '
        'StatusRepositoryItemProgressBar
        '
        Me.StatusRepositoryItemProgressBar.Name = "StatusRepositoryItemProgressBar"
        Me.StatusRepositoryItemProgressBar.NullText = "0%"
        '
        'DirectoryButtonEdit
        '
        Me.DirectoryButtonEdit.Location = New System.Drawing.Point(61, 36)
        Me.DirectoryButtonEdit.MenuManager = Me.RibbonControl
        Me.DirectoryButtonEdit.Name = "DirectoryButtonEdit"
        Me.DirectoryButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DirectoryButtonEdit.Size = New System.Drawing.Size(705, 20)
        Me.DirectoryButtonEdit.StyleController = Me.LayoutControl1
        Me.DirectoryButtonEdit.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.DirectoryLayoutControlItem, Me.LayoutControlItem2, Me.InfoLayoutControlItem})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(778, 421)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'DirectoryLayoutControlItem
        '
        Me.DirectoryLayoutControlItem.Control = Me.DirectoryButtonEdit
        Me.DirectoryLayoutControlItem.Location = New System.Drawing.Point(0, 24)
        Me.DirectoryLayoutControlItem.Name = "DirectoryLayoutControlItem"
        Me.DirectoryLayoutControlItem.Size = New System.Drawing.Size(758, 24)
        Me.DirectoryLayoutControlItem.Text = "Directorio"
        Me.DirectoryLayoutControlItem.TextSize = New System.Drawing.Size(46, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.FilesGridControl
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(758, 353)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'InfoLayoutControlItem
        '
        Me.InfoLayoutControlItem.Control = Me.NameLabel
        Me.InfoLayoutControlItem.Location = New System.Drawing.Point(0, 0)
        Me.InfoLayoutControlItem.Name = "InfoLayoutControlItem"
        Me.InfoLayoutControlItem.Size = New System.Drawing.Size(758, 24)
        Me.InfoLayoutControlItem.Text = "Empresa:  RFC {0} - Razón Social: {1}"
        Me.InfoLayoutControlItem.TextSize = New System.Drawing.Size(0, 0)
        Me.InfoLayoutControlItem.TextVisible = False
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "General"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.LoadBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ImportBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "General"
        '
        'LoadBarButtonItem
        '
        Me.LoadBarButtonItem.Caption = "Cargar"
        Me.LoadBarButtonItem.Id = 10
        Me.LoadBarButtonItem.ImageOptions.Image = CType(resources.GetObject("LoadBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.LoadBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("LoadBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.LoadBarButtonItem.Name = "LoadBarButtonItem"
        '
        'ImportBarButtonItem
        '
        Me.ImportBarButtonItem.Caption = "Importar"
        Me.ImportBarButtonItem.Id = 9
        Me.ImportBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ImportBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ImportBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ImportBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ImportBarButtonItem.Name = "ImportBarButtonItem"
        '
        'xGDP110010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(778, 582)
        Me.Name = "xGDP110010"
        Me.Text = "xGDP110010"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.FilesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShowRepositoryItemButtonEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusRepositoryItemMarqueeProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusRepositoryItemProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DirectoryButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DirectoryLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ImportBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LoadBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents FilesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FilesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents DirectoryButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents DirectoryLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FilePathGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FileNameGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StatusGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StatusRepositoryItemMarqueeProgressBar As DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
    Friend WithEvents StatusRepositoryItemProgressBar As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents OptionsGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ShowRepositoryItemButtonEdit As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents TypeGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DirectorioGridColum As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
