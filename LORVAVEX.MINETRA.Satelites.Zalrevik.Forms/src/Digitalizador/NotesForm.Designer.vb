Namespace Digitalizador
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NotesForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotesForm))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButtonCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.GridControlNotas = New DevExpress.XtraGrid.GridControl()
        Me.GridViewNotas = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.MemoEditNotas = New DevExpress.XtraEditors.MemoExEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RibbonPageHerramientas = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupOpciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemELiminar = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroupExportar = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemExcel = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GridControlNotas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewNotas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditNotas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemELiminar, Me.BarButtonItemExcel})
        Me.RibbonControl.MaxItemId = 12
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageHerramientas})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(798, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(798, 434)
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
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonCancelar)
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonAceptar)
        Me.LayoutControl1.Controls.Add(Me.GridControlNotas)
        Me.LayoutControl1.Controls.Add(Me.MemoEditNotas)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(798, 434)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'SimpleButtonCancelar
        '
        Me.SimpleButtonCancelar.ImageOptions.Image = CType(resources.GetObject("SimpleButtonCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButtonCancelar.Location = New System.Drawing.Point(700, 12)
        Me.SimpleButtonCancelar.Name = "SimpleButtonCancelar"
        Me.SimpleButtonCancelar.Size = New System.Drawing.Size(86, 22)
        Me.SimpleButtonCancelar.StyleController = Me.LayoutControl1
        Me.SimpleButtonCancelar.TabIndex = 7
        Me.SimpleButtonCancelar.Text = "Cancelar"
        '
        'SimpleButtonAceptar
        '
        Me.SimpleButtonAceptar.ImageOptions.Image = CType(resources.GetObject("SimpleButtonAceptar.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButtonAceptar.Location = New System.Drawing.Point(611, 12)
        Me.SimpleButtonAceptar.Name = "SimpleButtonAceptar"
        Me.SimpleButtonAceptar.Size = New System.Drawing.Size(85, 22)
        Me.SimpleButtonAceptar.StyleController = Me.LayoutControl1
        Me.SimpleButtonAceptar.TabIndex = 6
        Me.SimpleButtonAceptar.Text = "Agregar"
        '
        'GridControlNotas
        '
        Me.GridControlNotas.Location = New System.Drawing.Point(12, 38)
        Me.GridControlNotas.MainView = Me.GridViewNotas
        Me.GridControlNotas.MenuManager = Me.RibbonControl
        Me.GridControlNotas.Name = "GridControlNotas"
        Me.GridControlNotas.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoEdit1, Me.RepositoryItemMemoExEdit1})
        Me.GridControlNotas.Size = New System.Drawing.Size(774, 384)
        Me.GridControlNotas.TabIndex = 5
        Me.GridControlNotas.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewNotas})
        '
        'GridViewNotas
        '
        Me.GridViewNotas.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4})
        Me.GridViewNotas.GridControl = Me.GridControlNotas
        Me.GridViewNotas.Name = "GridViewNotas"
        Me.GridViewNotas.OptionsPrint.AutoWidth = False
        Me.GridViewNotas.OptionsView.ColumnAutoWidth = False
        Me.GridViewNotas.OptionsView.RowAutoHeight = True
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Folio"
        Me.GridColumn1.FieldName = "NUM_DOC"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Fecha"
        Me.GridColumn2.FieldName = "FHA_ALTA"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Usuario"
        Me.GridColumn3.FieldName = "USUARIO"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Nota"
        Me.GridColumn4.ColumnEdit = Me.RepositoryItemMemoExEdit1
        Me.GridColumn4.FieldName = "Nota"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.ReadOnly = True
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        Me.GridColumn4.Width = 433
        '
        'RepositoryItemMemoExEdit1
        '
        Me.RepositoryItemMemoExEdit1.AutoHeight = False
        Me.RepositoryItemMemoExEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.[Auto])})
        Me.RepositoryItemMemoExEdit1.Name = "RepositoryItemMemoExEdit1"
        Me.RepositoryItemMemoExEdit1.ShowIcon = False
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'MemoEditNotas
        '
        Me.MemoEditNotas.Location = New System.Drawing.Point(42, 12)
        Me.MemoEditNotas.MenuManager = Me.RibbonControl
        Me.MemoEditNotas.Name = "MemoEditNotas"
        Me.MemoEditNotas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.[Auto])})
        Me.MemoEditNotas.Properties.ShowIcon = False
        Me.MemoEditNotas.Size = New System.Drawing.Size(565, 20)
        Me.MemoEditNotas.StyleController = Me.LayoutControl1
        Me.MemoEditNotas.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(798, 434)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.MemoEditNotas
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(599, 26)
        Me.LayoutControlItem1.Text = "Nota:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(27, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.GridControlNotas
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(778, 388)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.SimpleButtonAceptar
        Me.LayoutControlItem3.Location = New System.Drawing.Point(599, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(89, 26)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.SimpleButtonCancelar
        Me.LayoutControlItem4.Location = New System.Drawing.Point(688, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(90, 26)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'RibbonPageHerramientas
        '
        Me.RibbonPageHerramientas.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupOpciones, Me.RibbonPageGroupExportar})
        Me.RibbonPageHerramientas.Name = "RibbonPageHerramientas"
        Me.RibbonPageHerramientas.Text = "Herramientas"
        '
        'RibbonPageGroupOpciones
        '
        Me.RibbonPageGroupOpciones.ItemLinks.Add(Me.BarButtonItemELiminar)
        Me.RibbonPageGroupOpciones.Name = "RibbonPageGroupOpciones"
        Me.RibbonPageGroupOpciones.Text = "Opciones"
        '
        'BarButtonItemELiminar
        '
        Me.BarButtonItemELiminar.Caption = "Eliminar Nota"
        Me.BarButtonItemELiminar.Id = 9
        Me.BarButtonItemELiminar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemELiminar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemELiminar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemELiminar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemELiminar.Name = "BarButtonItemELiminar"
        '
        'RibbonPageGroupExportar
        '
        Me.RibbonPageGroupExportar.ItemLinks.Add(Me.BarButtonItemExcel)
        Me.RibbonPageGroupExportar.Name = "RibbonPageGroupExportar"
        Me.RibbonPageGroupExportar.Text = "Exportar"
        '
        'BarButtonItemExcel
        '
        Me.BarButtonItemExcel.Caption = "Exportar a Excel"
        Me.BarButtonItemExcel.Id = 11
        Me.BarButtonItemExcel.ImageOptions.Image = My.Resources.Resources._2
        Me.BarButtonItemExcel.Name = "BarButtonItemExcel"
        Me.BarButtonItemExcel.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'NotesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 599)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC510010.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xGDC510010"
        Me.Text = "Notas"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GridControlNotas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewNotas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditNotas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SimpleButtonCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonAceptar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridControlNotas As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewNotas As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents BarButtonItemELiminar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageHerramientas As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupOpciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents MemoEditNotas As DevExpress.XtraEditors.MemoExEdit
    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents BarButtonItemExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupExportar As DevExpress.XtraBars.Ribbon.RibbonPageGroup
End Class
End Namespace
