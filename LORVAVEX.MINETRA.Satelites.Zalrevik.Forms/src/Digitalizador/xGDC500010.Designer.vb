Namespace Digitalizador
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC500010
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC500010))
        Me.RibbonPageHerramientas = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupOpciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemVisualizar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAgregar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemBorrar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemNotas = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControlRegistros = New DevExpress.XtraGrid.GridControl()
        Me.GridViewRegistros = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RibbonPageGroupExportar = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlRegistros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewRegistros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemVisualizar, Me.BarButtonItemAgregar, Me.BarButtonItemBorrar, Me.BarButtonItemNotas, Me.BarButtonItemExcel})
        Me.RibbonControl.MaxItemId = 14
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageHerramientas})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(798, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GridControlRegistros)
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
        'RibbonPageHerramientas
        '
        Me.RibbonPageHerramientas.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupOpciones, Me.RibbonPageGroupExportar})
        Me.RibbonPageHerramientas.Name = "RibbonPageHerramientas"
        Me.RibbonPageHerramientas.Text = "Herramientas"
        '
        'RibbonPageGroupOpciones
        '
        Me.RibbonPageGroupOpciones.ItemLinks.Add(Me.BarButtonItemVisualizar)
        Me.RibbonPageGroupOpciones.ItemLinks.Add(Me.BarButtonItemAgregar)
        Me.RibbonPageGroupOpciones.ItemLinks.Add(Me.BarButtonItemBorrar)
        Me.RibbonPageGroupOpciones.ItemLinks.Add(Me.BarButtonItemNotas)
        Me.RibbonPageGroupOpciones.Name = "RibbonPageGroupOpciones"
        Me.RibbonPageGroupOpciones.Text = "Opciones"
        '
        'BarButtonItemVisualizar
        '
        Me.BarButtonItemVisualizar.Caption = "Visualizar"
        Me.BarButtonItemVisualizar.Id = 9
        Me.BarButtonItemVisualizar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemVisualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemVisualizar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemVisualizar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemVisualizar.Name = "BarButtonItemVisualizar"
        Me.BarButtonItemVisualizar.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemAgregar
        '
        Me.BarButtonItemAgregar.Caption = "Agregar Documento"
        Me.BarButtonItemAgregar.Id = 10
        Me.BarButtonItemAgregar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAgregar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAgregar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemAgregar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemAgregar.Name = "BarButtonItemAgregar"
        Me.BarButtonItemAgregar.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemBorrar
        '
        Me.BarButtonItemBorrar.Caption = "Borrar Documento"
        Me.BarButtonItemBorrar.Id = 11
        Me.BarButtonItemBorrar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemBorrar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemBorrar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemBorrar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemBorrar.Name = "BarButtonItemBorrar"
        Me.BarButtonItemBorrar.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemNotas
        '
        Me.BarButtonItemNotas.Caption = "Notas"
        Me.BarButtonItemNotas.Id = 12
        Me.BarButtonItemNotas.ImageOptions.Image = CType(resources.GetObject("BarButtonItemNotas.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemNotas.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemNotas.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemNotas.Name = "BarButtonItemNotas"
        Me.BarButtonItemNotas.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemExcel
        '
        Me.BarButtonItemExcel.Caption = "Exportar a Excel"
        Me.BarButtonItemExcel.Id = 13
        Me.BarButtonItemExcel.ImageOptions.Image = CType(resources.GetObject("BarButtonItemExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemExcel.Name = "BarButtonItemExcel"
        Me.BarButtonItemExcel.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'GridControlRegistros
        '
        Me.GridControlRegistros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRegistros.Location = New System.Drawing.Point(0, 0)
        Me.GridControlRegistros.MainView = Me.GridViewRegistros
        Me.GridControlRegistros.MenuManager = Me.RibbonControl
        Me.GridControlRegistros.Name = "GridControlRegistros"
        Me.GridControlRegistros.Size = New System.Drawing.Size(798, 434)
        Me.GridControlRegistros.TabIndex = 0
        Me.GridControlRegistros.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRegistros})
        '
        'GridViewRegistros
        '
        Me.GridViewRegistros.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn3, Me.GridColumn2, Me.GridColumn8, Me.GridColumn9, Me.GridColumn7, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6})
        Me.GridViewRegistros.GridControl = Me.GridControlRegistros
        Me.GridViewRegistros.Name = "GridViewRegistros"
        Me.GridViewRegistros.OptionsBehavior.Editable = False
        Me.GridViewRegistros.OptionsPrint.AutoWidth = False
        Me.GridViewRegistros.OptionsView.ColumnAutoWidth = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Id"
        Me.GridColumn1.FieldName = "NUM_DOC"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Fecha Alta"
        Me.GridColumn3.FieldName = "FHA_ALTA"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 1
        Me.GridColumn3.Width = 92
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "NombreArchivo"
        Me.GridColumn2.FieldName = "FileName"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 2
        Me.GridColumn2.Width = 163
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "Tipo"
        Me.GridColumn8.FieldName = "FileType"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 3
        Me.GridColumn8.Width = 88
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Tamaño"
        Me.GridColumn9.FieldName = "FileSizeDoc"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 4
        Me.GridColumn9.Width = 106
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Descripcion"
        Me.GridColumn7.FieldName = "Descripcion"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 5
        Me.GridColumn7.Width = 405
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "DocId"
        Me.GridColumn4.FieldName = "DocId"
        Me.GridColumn4.Name = "GridColumn4"
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "BookId"
        Me.GridColumn5.FieldName = "BookId"
        Me.GridColumn5.Name = "GridColumn5"
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "FileDataId"
        Me.GridColumn6.FieldName = "FileDataId"
        Me.GridColumn6.Name = "GridColumn6"
        '
        'RibbonPageGroupExportar
        '
        Me.RibbonPageGroupExportar.ItemLinks.Add(Me.BarButtonItemExcel)
        Me.RibbonPageGroupExportar.Name = "RibbonPageGroupExportar"
        Me.RibbonPageGroupExportar.Text = "Exportar"
        '
        'xGDC500010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 599)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC500010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xGDC500010"
        Me.Text = "Adjuntar documentos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlRegistros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewRegistros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarButtonItemVisualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAgregar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemBorrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageHerramientas As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupOpciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridControlRegistros As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewRegistros As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarButtonItemNotas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItemExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupExportar As DevExpress.XtraBars.Ribbon.RibbonPageGroup
End Class
End Namespace
