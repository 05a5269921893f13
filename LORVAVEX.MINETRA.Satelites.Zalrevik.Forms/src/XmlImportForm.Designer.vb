Partial Class XmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: El Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XmlImportForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ImportXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DirectoryBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.ChkEValidaEstatusSAT = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.ProdTrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProdProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProductoCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.TrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ClienteCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.SucursalLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ImportProcesedPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportXmlPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ValidatedFilesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ValidateFiles1GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FileNameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnIsValid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnResult = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ResultMessageRepositoryItemMemoEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.InvoiceDateGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EmisorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ReceptorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalAmountGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumEmpleadoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IvaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RetencionesGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.CFDStructRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.OriginalStringRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CertificateRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FoliosRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.DigitalSealRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BasicContentRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImportedRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ImportErrorPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportXMLRecibidasEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportXMLRecibosEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.FiniTextEdit = New DevExpress.XtraEditors.DateEdit()
        Me.FfinTextEdit = New DevExpress.XtraEditors.DateEdit()
        Me.OverWriteCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SucursalLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportProcesedPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportXmlPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidateFiles1GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportErrorPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportXMLRecibidasEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportXMLRecibosEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FiniTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FiniTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OverWriteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SucursalLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ImportXMLBarButtonItem, Me.SearchBarButtonItem, Me.PreviewBarButtonItem, Me.ExcelBarButtonItem, Me.DirectoryBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 14
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(780, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 557)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup3})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Importación de comprobantes"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ImportXMLBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.DirectoryBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Herramientas"
        '
        'ImportXMLBarButtonItem
        '
        Me.ImportXMLBarButtonItem.Caption = "Importar xml"
        Me.ImportXMLBarButtonItem.Id = 8
        Me.ImportXMLBarButtonItem.ImageOptions.LargeImageIndex = 3
        Me.ImportXMLBarButtonItem.Name = "ImportXMLBarButtonItem"
        '
        'DirectoryBarButtonItem
        '
        Me.DirectoryBarButtonItem.Caption = "Directorio"
        Me.DirectoryBarButtonItem.Id = 13
        Me.DirectoryBarButtonItem.ImageOptions.LargeImageIndex = 5
        Me.DirectoryBarButtonItem.Name = "DirectoryBarButtonItem"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ExcelBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Herramientas"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 10
        Me.SearchBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'PreviewBarButtonItem
        '
        Me.PreviewBarButtonItem.Caption = "VistaPrevia"
        Me.PreviewBarButtonItem.Id = 11
        Me.PreviewBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        '
        'ExcelBarButtonItem
        '
        Me.ExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExcelBarButtonItem.Id = 12
        Me.ExcelBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.ExcelBarButtonItem.Name = "ExcelBarButtonItem"
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Excel.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Search.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "1412369181_document_xml.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "1412628586_Windows_Media_Player_9.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "Folder.png")
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.ChkEValidaEstatusSAT)
        Me.LayoutControl1.Controls.Add(Me.GroupControl1)
        Me.LayoutControl1.Controls.Add(Me.SucursalLookUpEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportProcesedPathButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportXmlPathButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.ValidatedFilesGridControl)
        Me.LayoutControl1.Controls.Add(Me.ImportErrorPathButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportXMLRecibidasEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportXMLRecibosEdit)
        Me.LayoutControl1.Controls.Add(Me.FiniTextEdit)
        Me.LayoutControl1.Controls.Add(Me.FfinTextEdit)
        Me.LayoutControl1.Controls.Add(Me.OverWriteCheckEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem11})
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(846, 290, 250, 350))
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(780, 557)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'ChkEValidaEstatusSAT
        '
        Me.ChkEValidaEstatusSAT.Location = New System.Drawing.Point(12, 156)
        Me.ChkEValidaEstatusSAT.MenuManager = Me.RibbonControl
        Me.ChkEValidaEstatusSAT.Name = "ChkEValidaEstatusSAT"
        Me.ChkEValidaEstatusSAT.Properties.Caption = "Valida Estatus en SAT"
        Me.ChkEValidaEstatusSAT.Size = New System.Drawing.Size(186, 19)
        Me.ChkEValidaEstatusSAT.StyleController = Me.LayoutControl1
        ToolTipTitleItem1.Text = "Valida en SAT"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Indica si el estatus del comprobante que se importará debe tomar el estatus del c" &
    "omprobante en el SAT"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ChkEValidaEstatusSAT.SuperTip = SuperToolTip1
        Me.ChkEValidaEstatusSAT.TabIndex = 23
        '
        'GroupControl1
        '
        Me.GroupControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl1.Controls.Add(Me.ProdTrabajadorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ProdProveedorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ProductoCheckEdit)
        Me.GroupControl1.Controls.Add(Me.TrabajadorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ProveedorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ClienteCheckEdit)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 179)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(756, 52)
        Me.GroupControl1.TabIndex = 21
        Me.GroupControl1.Text = "Importación Automática de:"
        '
        'ProdTrabajadorCheckEdit
        '
        Me.ProdTrabajadorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProdTrabajadorCheckEdit.Location = New System.Drawing.Point(605, 28)
        Me.ProdTrabajadorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProdTrabajadorCheckEdit.Name = "ProdTrabajadorCheckEdit"
        Me.ProdTrabajadorCheckEdit.Properties.Caption = "Productos Trabajador"
        Me.ProdTrabajadorCheckEdit.Size = New System.Drawing.Size(131, 19)
        Me.ProdTrabajadorCheckEdit.TabIndex = 17
        '
        'ProdProveedorCheckEdit
        '
        Me.ProdProveedorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProdProveedorCheckEdit.Location = New System.Drawing.Point(454, 28)
        Me.ProdProveedorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProdProveedorCheckEdit.Name = "ProdProveedorCheckEdit"
        Me.ProdProveedorCheckEdit.Properties.Caption = "Productos Proveedor"
        Me.ProdProveedorCheckEdit.Size = New System.Drawing.Size(129, 19)
        Me.ProdProveedorCheckEdit.TabIndex = 16
        '
        'ProductoCheckEdit
        '
        Me.ProductoCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProductoCheckEdit.Location = New System.Drawing.Point(347, 28)
        Me.ProductoCheckEdit.MenuManager = Me.RibbonControl
        Me.ProductoCheckEdit.Name = "ProductoCheckEdit"
        Me.ProductoCheckEdit.Properties.Caption = "Productos"
        Me.ProductoCheckEdit.Size = New System.Drawing.Size(75, 19)
        Me.ProductoCheckEdit.TabIndex = 15
        '
        'TrabajadorCheckEdit
        '
        Me.TrabajadorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TrabajadorCheckEdit.Location = New System.Drawing.Point(237, 28)
        Me.TrabajadorCheckEdit.MenuManager = Me.RibbonControl
        Me.TrabajadorCheckEdit.Name = "TrabajadorCheckEdit"
        Me.TrabajadorCheckEdit.Properties.Caption = "Trabajadores"
        Me.TrabajadorCheckEdit.Size = New System.Drawing.Size(89, 19)
        Me.TrabajadorCheckEdit.TabIndex = 14
        '
        'ProveedorCheckEdit
        '
        Me.ProveedorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProveedorCheckEdit.Location = New System.Drawing.Point(115, 28)
        Me.ProveedorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProveedorCheckEdit.Name = "ProveedorCheckEdit"
        Me.ProveedorCheckEdit.Properties.Caption = "Proveedores"
        Me.ProveedorCheckEdit.Size = New System.Drawing.Size(89, 19)
        Me.ProveedorCheckEdit.TabIndex = 13
        '
        'ClienteCheckEdit
        '
        Me.ClienteCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ClienteCheckEdit.Location = New System.Drawing.Point(5, 28)
        Me.ClienteCheckEdit.MenuManager = Me.RibbonControl
        Me.ClienteCheckEdit.Name = "ClienteCheckEdit"
        Me.ClienteCheckEdit.Properties.Caption = "Clientes"
        Me.ClienteCheckEdit.Size = New System.Drawing.Size(75, 19)
        Me.ClienteCheckEdit.TabIndex = 12
        '
        'SucursalLookUpEdit
        '
        Me.SucursalLookUpEdit.Location = New System.Drawing.Point(194, 36)
        Me.SucursalLookUpEdit.MenuManager = Me.RibbonControl
        Me.SucursalLookUpEdit.Name = "SucursalLookUpEdit"
        Me.SucursalLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.SucursalLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Nombre", "Nombre")})
        Me.SucursalLookUpEdit.Properties.NullText = "[Seleccione un elemento]"
        Me.SucursalLookUpEdit.Size = New System.Drawing.Size(574, 20)
        Me.SucursalLookUpEdit.StyleController = Me.LayoutControl1
        Me.SucursalLookUpEdit.TabIndex = 6
        '
        'ImportProcesedPathButtonEdit
        '
        Me.ImportProcesedPathButtonEdit.Location = New System.Drawing.Point(194, 132)
        Me.ImportProcesedPathButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportProcesedPathButtonEdit.Name = "ImportProcesedPathButtonEdit"
        Me.ImportProcesedPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportProcesedPathButtonEdit.Size = New System.Drawing.Size(194, 20)
        Me.ImportProcesedPathButtonEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem3.Text = "Directorio de Procesado"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Directorio donde se dejarán los XML que se hayan importado satisfactoriamente al " &
    "sistema."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "RalleNia"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.ImportProcesedPathButtonEdit.SuperTip = SuperToolTip2
        Me.ImportProcesedPathButtonEdit.TabIndex = 15
        '
        'ImportXmlPathButtonEdit
        '
        Me.ImportXmlPathButtonEdit.Location = New System.Drawing.Point(194, 60)
        Me.ImportXmlPathButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportXmlPathButtonEdit.Name = "ImportXmlPathButtonEdit"
        Me.ImportXmlPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportXmlPathButtonEdit.Size = New System.Drawing.Size(574, 20)
        Me.ImportXmlPathButtonEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem5.Text = "Directorio de importación"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Directorio donde se leeran los xml que se desean importar."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "RalleNia"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.ImportXmlPathButtonEdit.SuperTip = SuperToolTip3
        Me.ImportXmlPathButtonEdit.TabIndex = 14
        '
        'ValidatedFilesGridControl
        '
        Me.ValidatedFilesGridControl.AllowDrop = True
        Me.ValidatedFilesGridControl.Location = New System.Drawing.Point(12, 245)
        Me.ValidatedFilesGridControl.MainView = Me.ValidateFiles1GridView
        Me.ValidatedFilesGridControl.Name = "ValidatedFilesGridControl"
        Me.ValidatedFilesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemHyperLinkEdit2, Me.CFDStructRepositoryItemCheckEdit, Me.OriginalStringRepositoryItemCheckEdit, Me.CertificateRepositoryItemCheckEdit, Me.FoliosRepositoryItemCheckEdit, Me.DigitalSealRepositoryItemCheckEdit, Me.BasicContentRepositoryItemCheckEdit, Me.IsValidRepositoryItemCheckEdit, Me.ImportedRepositoryItemCheckEdit, Me.ResultMessageRepositoryItemMemoEdit, Me.RepositoryItemTextEdit1})
        Me.ValidatedFilesGridControl.Size = New System.Drawing.Size(756, 300)
        Me.ValidatedFilesGridControl.TabIndex = 13
        Me.ValidatedFilesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ValidateFiles1GridView})
        '
        'ValidateFiles1GridView
        '
        Me.ValidateFiles1GridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FileNameGridColumn, Me.GridColumnIsValid, Me.GridColumnResult, Me.InvoiceDateGridColumn, Me.EmisorRFCGridColumn, Me.ReceptorRFCGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.TotalAmountGridColumn, Me.SubTotalGridColumn, Me.NumEmpleadoGridColumn, Me.GridColumn1, Me.IvaGridColumn, Me.RetencionesGridColumn})
        Me.ValidateFiles1GridView.GridControl = Me.ValidatedFilesGridControl
        Me.ValidateFiles1GridView.Name = "ValidateFiles1GridView"
        Me.ValidateFiles1GridView.OptionsBehavior.Editable = False
        Me.ValidateFiles1GridView.OptionsBehavior.ReadOnly = True
        Me.ValidateFiles1GridView.OptionsView.ShowFooter = True
        Me.ValidateFiles1GridView.OptionsView.ShowPreview = True
        Me.ValidateFiles1GridView.PreviewFieldName = "ResultMessage"
        '
        'FileNameGridColumn
        '
        Me.FileNameGridColumn.Caption = "Archivo"
        Me.FileNameGridColumn.FieldName = "FileName"
        Me.FileNameGridColumn.Name = "FileNameGridColumn"
        Me.FileNameGridColumn.OptionsColumn.ReadOnly = True
        Me.FileNameGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FileName", "{0} Archivos")})
        Me.FileNameGridColumn.Visible = True
        Me.FileNameGridColumn.VisibleIndex = 0
        Me.FileNameGridColumn.Width = 90
        '
        'GridColumnIsValid
        '
        Me.GridColumnIsValid.Caption = "Estatus"
        Me.GridColumnIsValid.ColumnEdit = Me.IsValidRepositoryItemCheckEdit
        Me.GridColumnIsValid.FieldName = "IsValid"
        Me.GridColumnIsValid.MaxWidth = 60
        Me.GridColumnIsValid.MinWidth = 60
        Me.GridColumnIsValid.Name = "GridColumnIsValid"
        Me.GridColumnIsValid.OptionsColumn.ReadOnly = True
        Me.GridColumnIsValid.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.GridColumnIsValid.Width = 60
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.IsValidRepositoryItemCheckEdit.DisplayValueChecked = "1"
        Me.IsValidRepositoryItemCheckEdit.DisplayValueUnchecked = "0"
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        '
        'GridColumnResult
        '
        Me.GridColumnResult.Caption = "Mensaje"
        Me.GridColumnResult.ColumnEdit = Me.ResultMessageRepositoryItemMemoEdit
        Me.GridColumnResult.FieldName = "ResultMessage"
        Me.GridColumnResult.Name = "GridColumnResult"
        Me.GridColumnResult.OptionsColumn.ReadOnly = True
        Me.GridColumnResult.Visible = True
        Me.GridColumnResult.VisibleIndex = 11
        Me.GridColumnResult.Width = 110
        '
        'ResultMessageRepositoryItemMemoEdit
        '
        Me.ResultMessageRepositoryItemMemoEdit.Name = "ResultMessageRepositoryItemMemoEdit"
        '
        'InvoiceDateGridColumn
        '
        Me.InvoiceDateGridColumn.Caption = "Fecha de Pago"
        Me.InvoiceDateGridColumn.FieldName = "FechaTimbrado"
        Me.InvoiceDateGridColumn.Name = "InvoiceDateGridColumn"
        Me.InvoiceDateGridColumn.OptionsColumn.ReadOnly = True
        Me.InvoiceDateGridColumn.Visible = True
        Me.InvoiceDateGridColumn.VisibleIndex = 2
        Me.InvoiceDateGridColumn.Width = 68
        '
        'EmisorRFCGridColumn
        '
        Me.EmisorRFCGridColumn.Caption = "Emisor RFC"
        Me.EmisorRFCGridColumn.FieldName = "RFCEmisor"
        Me.EmisorRFCGridColumn.Name = "EmisorRFCGridColumn"
        Me.EmisorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.EmisorRFCGridColumn.Visible = True
        Me.EmisorRFCGridColumn.VisibleIndex = 3
        Me.EmisorRFCGridColumn.Width = 68
        '
        'ReceptorRFCGridColumn
        '
        Me.ReceptorRFCGridColumn.Caption = "Receptor RFC"
        Me.ReceptorRFCGridColumn.FieldName = "RFCReceptor"
        Me.ReceptorRFCGridColumn.Name = "ReceptorRFCGridColumn"
        Me.ReceptorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.ReceptorRFCGridColumn.Visible = True
        Me.ReceptorRFCGridColumn.VisibleIndex = 4
        Me.ReceptorRFCGridColumn.Width = 94
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.OptionsColumn.ReadOnly = True
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 5
        Me.SerieGridColumn.Width = 63
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.OptionsColumn.ReadOnly = True
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 6
        Me.FolioGridColumn.Width = 63
        '
        'TotalAmountGridColumn
        '
        Me.TotalAmountGridColumn.Caption = "Total"
        Me.TotalAmountGridColumn.DisplayFormat.FormatString = "C"
        Me.TotalAmountGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalAmountGridColumn.FieldName = "Total"
        Me.TotalAmountGridColumn.Name = "TotalAmountGridColumn"
        Me.TotalAmountGridColumn.OptionsColumn.ReadOnly = True
        Me.TotalAmountGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C}")})
        Me.TotalAmountGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Decimal]
        Me.TotalAmountGridColumn.Visible = True
        Me.TotalAmountGridColumn.VisibleIndex = 10
        Me.TotalAmountGridColumn.Width = 63
        '
        'SubTotalGridColumn
        '
        Me.SubTotalGridColumn.Caption = "Subtotal"
        Me.SubTotalGridColumn.DisplayFormat.FormatString = "C"
        Me.SubTotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.SubTotalGridColumn.FieldName = "Subtotal"
        Me.SubTotalGridColumn.Name = "SubTotalGridColumn"
        Me.SubTotalGridColumn.OptionsColumn.ReadOnly = True
        Me.SubTotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "{0:c2}")})
        Me.SubTotalGridColumn.Visible = True
        Me.SubTotalGridColumn.VisibleIndex = 9
        Me.SubTotalGridColumn.Width = 63
        '
        'NumEmpleadoGridColumn
        '
        Me.NumEmpleadoGridColumn.Caption = "Origen"
        Me.NumEmpleadoGridColumn.FieldName = "Origen"
        Me.NumEmpleadoGridColumn.Name = "NumEmpleadoGridColumn"
        Me.NumEmpleadoGridColumn.OptionsColumn.ReadOnly = True
        Me.NumEmpleadoGridColumn.Visible = True
        Me.NumEmpleadoGridColumn.VisibleIndex = 1
        Me.NumEmpleadoGridColumn.Width = 68
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "FullFileName"
        Me.GridColumn1.FieldName = "FullFileName"
        Me.GridColumn1.Name = "GridColumn1"
        '
        'IvaGridColumn
        '
        Me.IvaGridColumn.Caption = "IVA"
        Me.IvaGridColumn.DisplayFormat.FormatString = "C"
        Me.IvaGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.IvaGridColumn.FieldName = "Iva"
        Me.IvaGridColumn.Name = "IvaGridColumn"
        Me.IvaGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", "{0:c2}")})
        Me.IvaGridColumn.Visible = True
        Me.IvaGridColumn.VisibleIndex = 7
        '
        'RetencionesGridColumn
        '
        Me.RetencionesGridColumn.Caption = "Retencion"
        Me.RetencionesGridColumn.FieldName = "Retencion"
        Me.RetencionesGridColumn.Name = "RetencionesGridColumn"
        Me.RetencionesGridColumn.Visible = True
        Me.RetencionesGridColumn.VisibleIndex = 8
        '
        'RepositoryItemHyperLinkEdit2
        '
        Me.RepositoryItemHyperLinkEdit2.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit2.Name = "RepositoryItemHyperLinkEdit2"
        Me.RepositoryItemHyperLinkEdit2.SingleClick = True
        '
        'CFDStructRepositoryItemCheckEdit
        '
        Me.CFDStructRepositoryItemCheckEdit.AutoHeight = False
        Me.CFDStructRepositoryItemCheckEdit.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.CFDStructRepositoryItemCheckEdit.Name = "CFDStructRepositoryItemCheckEdit"
        '
        'OriginalStringRepositoryItemCheckEdit
        '
        Me.OriginalStringRepositoryItemCheckEdit.AutoHeight = False
        Me.OriginalStringRepositoryItemCheckEdit.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.OriginalStringRepositoryItemCheckEdit.Name = "OriginalStringRepositoryItemCheckEdit"
        '
        'CertificateRepositoryItemCheckEdit
        '
        Me.CertificateRepositoryItemCheckEdit.AutoHeight = False
        Me.CertificateRepositoryItemCheckEdit.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.CertificateRepositoryItemCheckEdit.Name = "CertificateRepositoryItemCheckEdit"
        '
        'FoliosRepositoryItemCheckEdit
        '
        Me.FoliosRepositoryItemCheckEdit.AutoHeight = False
        Me.FoliosRepositoryItemCheckEdit.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.FoliosRepositoryItemCheckEdit.Name = "FoliosRepositoryItemCheckEdit"
        '
        'DigitalSealRepositoryItemCheckEdit
        '
        Me.DigitalSealRepositoryItemCheckEdit.AutoHeight = False
        Me.DigitalSealRepositoryItemCheckEdit.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.DigitalSealRepositoryItemCheckEdit.Name = "DigitalSealRepositoryItemCheckEdit"
        '
        'BasicContentRepositoryItemCheckEdit
        '
        Me.BasicContentRepositoryItemCheckEdit.AutoHeight = False
        Me.BasicContentRepositoryItemCheckEdit.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.BasicContentRepositoryItemCheckEdit.Name = "BasicContentRepositoryItemCheckEdit"
        '
        'ImportedRepositoryItemCheckEdit
        '
        Me.ImportedRepositoryItemCheckEdit.AutoHeight = False
        Me.ImportedRepositoryItemCheckEdit.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.ImportedRepositoryItemCheckEdit.Name = "ImportedRepositoryItemCheckEdit"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.DisplayFormat.FormatString = "{0:c2}"
        Me.RepositoryItemTextEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'ImportErrorPathButtonEdit
        '
        Me.ImportErrorPathButtonEdit.Location = New System.Drawing.Point(574, 132)
        Me.ImportErrorPathButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportErrorPathButtonEdit.Name = "ImportErrorPathButtonEdit"
        Me.ImportErrorPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportErrorPathButtonEdit.Size = New System.Drawing.Size(194, 20)
        Me.ImportErrorPathButtonEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem7.Text = "Directorio de Errores"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Directorio donde se almacenan los XML que marcaron algún error al intentar realiz" &
    "ar la importación."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "RalleNia"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.ImportErrorPathButtonEdit.SuperTip = SuperToolTip4
        Me.ImportErrorPathButtonEdit.TabIndex = 16
        '
        'ImportXMLRecibidasEdit
        '
        Me.ImportXMLRecibidasEdit.Location = New System.Drawing.Point(194, 84)
        Me.ImportXMLRecibidasEdit.MenuManager = Me.RibbonControl
        Me.ImportXMLRecibidasEdit.Name = "ImportXMLRecibidasEdit"
        Me.ImportXMLRecibidasEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportXMLRecibidasEdit.Size = New System.Drawing.Size(574, 20)
        Me.ImportXMLRecibidasEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem9.Text = "Directorio de importación"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Directorio donde se leeran los xml que se desean importar."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "RalleNia"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.ImportXMLRecibidasEdit.SuperTip = SuperToolTip5
        Me.ImportXMLRecibidasEdit.TabIndex = 17
        '
        'ImportXMLRecibosEdit
        '
        Me.ImportXMLRecibosEdit.Location = New System.Drawing.Point(194, 108)
        Me.ImportXMLRecibosEdit.MenuManager = Me.RibbonControl
        Me.ImportXMLRecibosEdit.Name = "ImportXMLRecibosEdit"
        Me.ImportXMLRecibosEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportXMLRecibosEdit.Size = New System.Drawing.Size(574, 20)
        Me.ImportXMLRecibosEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem11.Text = "Directorio de importación"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Directorio donde se leeran los xml que se desean importar."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "RalleNia"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.ImportXMLRecibosEdit.SuperTip = SuperToolTip6
        Me.ImportXMLRecibosEdit.TabIndex = 18
        '
        'FiniTextEdit
        '
        Me.FiniTextEdit.EditValue = Nothing
        Me.FiniTextEdit.Location = New System.Drawing.Point(194, 12)
        Me.FiniTextEdit.MenuManager = Me.RibbonControl
        Me.FiniTextEdit.Name = "FiniTextEdit"
        Me.FiniTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.FiniTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.FiniTextEdit.Properties.Mask.EditMask = ""
        Me.FiniTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        Me.FiniTextEdit.Size = New System.Drawing.Size(194, 20)
        Me.FiniTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem13.Text = "Fecha Inicio"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Fecha mínima de creación del archivo (de Windows) para considerar en la importaci" &
    "ón"
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "RalleNia"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.FiniTextEdit.SuperTip = SuperToolTip7
        Me.FiniTextEdit.TabIndex = 19
        '
        'FfinTextEdit
        '
        Me.FfinTextEdit.EditValue = Nothing
        Me.FfinTextEdit.Location = New System.Drawing.Point(574, 12)
        Me.FfinTextEdit.MenuManager = Me.RibbonControl
        Me.FfinTextEdit.Name = "FfinTextEdit"
        Me.FfinTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.FfinTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.FfinTextEdit.Properties.Mask.EditMask = ""
        Me.FfinTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        Me.FfinTextEdit.Size = New System.Drawing.Size(194, 20)
        Me.FfinTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem15.Text = "Fecha Fin"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Fecha máxima de creación del archivo (de Windows) para considerar en la importaci" &
    "ón"
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "RalleNia"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.FfinTextEdit.SuperTip = SuperToolTip8
        Me.FfinTextEdit.TabIndex = 20
        '
        'OverWriteCheckEdit
        '
        Me.OverWriteCheckEdit.Location = New System.Drawing.Point(12, 156)
        Me.OverWriteCheckEdit.MenuManager = Me.RibbonControl
        Me.OverWriteCheckEdit.Name = "OverWriteCheckEdit"
        Me.OverWriteCheckEdit.Properties.Caption = "Sobreescribir"
        Me.OverWriteCheckEdit.Size = New System.Drawing.Size(756, 19)
        Me.OverWriteCheckEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem17.Text = "Sobreescribir"
        ToolTipItem9.Text = "Permite sobreescribir el o los comprobantes a importar."
        ToolTipTitleItem18.Text = "RalleNia"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.OverWriteCheckEdit.SuperTip = SuperToolTip9
        Me.OverWriteCheckEdit.TabIndex = 24
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.ChkEValidaEstatusSAT
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 144)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(190, 23)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.SucursalLayoutControlItem, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.EmptySpaceItem3, Me.LayoutControlItem10})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(780, 557)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.ValidatedFilesGridControl
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 233)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(760, 304)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.ImportXmlPathButtonEdit
        Me.LayoutControlItem2.CustomizationFormText = "Directorio de importación:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem2.Text = "Directorio de importación (Emitidas):"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.ImportProcesedPathButtonEdit
        Me.LayoutControlItem3.CustomizationFormText = "Directorio de Procesado:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 120)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(380, 24)
        Me.LayoutControlItem3.Text = "Directorio de Procesado:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.ImportErrorPathButtonEdit
        Me.LayoutControlItem4.CustomizationFormText = "Directorio de Errores:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(380, 120)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(380, 24)
        Me.LayoutControlItem4.Text = "Directorio de Errores:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(179, 13)
        '
        'SucursalLayoutControlItem
        '
        Me.SucursalLayoutControlItem.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SucursalLayoutControlItem.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.SucursalLayoutControlItem.AppearanceItemCaption.Options.UseFont = True
        Me.SucursalLayoutControlItem.AppearanceItemCaption.Options.UseForeColor = True
        Me.SucursalLayoutControlItem.Control = Me.SucursalLookUpEdit
        Me.SucursalLayoutControlItem.CustomizationFormText = "Sucursal:"
        Me.SucursalLayoutControlItem.Location = New System.Drawing.Point(0, 24)
        Me.SucursalLayoutControlItem.Name = "SucursalLayoutControlItem"
        Me.SucursalLayoutControlItem.Size = New System.Drawing.Size(760, 24)
        Me.SucursalLayoutControlItem.Text = "Sucursal:"
        Me.SucursalLayoutControlItem.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.ImportXMLRecibidasEdit
        Me.LayoutControlItem5.CustomizationFormText = "Directorio de importación (Recibidas):"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem5.Text = "Directorio de importación (Recibidas):"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.ImportXMLRecibosEdit
        Me.LayoutControlItem6.CustomizationFormText = "Directorio de importación (Recibos):"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem6.Text = "Directorio de importación (Recibos):"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.FiniTextEdit
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(380, 24)
        Me.LayoutControlItem7.Text = "Fecha Inicio (Creación):"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.FfinTextEdit
        Me.LayoutControlItem8.CustomizationFormText = "Fecha Fin (Creación):"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(380, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(380, 24)
        Me.LayoutControlItem8.Text = "Fecha Fin (Creación):"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.GroupControl1
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 167)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(760, 56)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 223)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(760, 10)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.OverWriteCheckEdit
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 144)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(760, 23)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'XmlImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 718)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC110012.IconOptions.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "xGDC110012"
        Me.Text = "Importación de comprobantes"
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportProcesedPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportXmlPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidateFiles1GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportErrorPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportXMLRecibidasEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportXMLRecibosEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FiniTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FiniTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OverWriteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SucursalLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
