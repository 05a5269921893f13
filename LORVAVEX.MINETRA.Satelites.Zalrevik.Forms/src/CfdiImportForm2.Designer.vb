Partial Class CfdiImportForm2
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CfdiImportForm2))
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ImportDayBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.WSBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SplashScreenManager2 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WinForms.GeneralWaitForm), True, True)
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TipoDocumentoLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.RFCTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ChkEValidaEstatusSAT = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.ProdTrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProdProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProductoCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.TrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ClienteCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ValidatedFilesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ValidateFiles1GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FileNameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumEmpleadoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.InvoiceDateGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EmisorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ReceptorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UUIDGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IvaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RetencionesGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalAmountGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnIsValid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnResult = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ResultMessageRepositoryItemMemoEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.CFDStructRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.OriginalStringRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CertificateRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FoliosRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.DigitalSealRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BasicContentRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImportedRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.FiniTextEdit = New DevExpress.XtraEditors.DateEdit()
        Me.FfinTextEdit = New DevExpress.XtraEditors.DateEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.QueryTimer = New System.Windows.Forms.Timer()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon()
        Me.WSBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.TryBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TipoDocumentoLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RFCTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.FiniTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FiniTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'RibbonControl
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SearchBarButtonItem, Me.PreviewBarButtonItem, Me.ExcelBarButtonItem, Me.WSBarButtonItem, Me.CancelBarButtonItem, Me.ImportDayBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 21
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(780, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        'ClientPanel
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 449)
        'GeneralSmallImageCollection
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        'RibbonPage1
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup3, Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Importación de comprobantes"
        'RibbonPageGroup2
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ImportDayBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.CancelBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Opciones"
        'ImportDayBarButtonItem
        Me.ImportDayBarButtonItem.Caption = "Importar"
        Me.ImportDayBarButtonItem.Id = 19
        Me.ImportDayBarButtonItem.ImageOptions.LargeImageIndex = 11
        Me.ImportDayBarButtonItem.Name = "ImportDayBarButtonItem"
        'CancelBarButtonItem
        Me.CancelBarButtonItem.Caption = "Detener"
        Me.CancelBarButtonItem.Enabled = False
        Me.CancelBarButtonItem.Id = 18
        Me.CancelBarButtonItem.ImageOptions.LargeImageIndex = 13
        Me.CancelBarButtonItem.Name = "CancelBarButtonItem"
        Me.CancelBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'RibbonPageGroup3
        Me.RibbonPageGroup3.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ExcelBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Herramientas"
        'SearchBarButtonItem
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 10
        Me.SearchBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        Me.SearchBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'PreviewBarButtonItem
        Me.PreviewBarButtonItem.Caption = "VistaPrevia"
        Me.PreviewBarButtonItem.Id = 11
        Me.PreviewBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        'ExcelBarButtonItem
        Me.ExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExcelBarButtonItem.Id = 12
        Me.ExcelBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.ExcelBarButtonItem.Name = "ExcelBarButtonItem"
        'RibbonPageGroup1
        Me.RibbonPageGroup1.ItemLinks.Add(Me.WSBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Configuración"
        'WSBarButtonItem
        Me.WSBarButtonItem.Caption = "WebService"
        Me.WSBarButtonItem.Id = 17
        Me.WSBarButtonItem.ImageOptions.LargeImageIndex = 12
        Me.WSBarButtonItem.Name = "WSBarButtonItem"
        'LargeImageCollection
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Excel.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Search.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "1412369181_document_xml.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "1412628586_Windows_Media_Player_9.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "Folder.png")
        Me.LargeImageCollection.Images.SetKeyName(7, "Navigation Next.png")
        Me.LargeImageCollection.Images.SetKeyName(8, "Time 2 Start 2.png")
        Me.LargeImageCollection.Images.SetKeyName(9, "Time 2.png")
        Me.LargeImageCollection.Images.SetKeyName(10, "Download Information.png")
        Me.LargeImageCollection.Images.SetKeyName(11, "Download.png")
        Me.LargeImageCollection.Images.SetKeyName(12, "Global Settings.png")
        Me.LargeImageCollection.Images.SetKeyName(13, "Download Stop.png")
        Me.LargeImageCollection.Images.SetKeyName(14, "Download Refresh.png")
        'LayoutControl1
        Me.LayoutControl1.Controls.Add(Me.TipoDocumentoLookUpEdit)
        Me.LayoutControl1.Controls.Add(Me.RFCTextEdit)
        Me.LayoutControl1.Controls.Add(Me.ChkEValidaEstatusSAT)
        Me.LayoutControl1.Controls.Add(Me.GroupControl1)
        Me.LayoutControl1.Controls.Add(Me.ValidatedFilesGridControl)
        Me.LayoutControl1.Controls.Add(Me.FiniTextEdit)
        Me.LayoutControl1.Controls.Add(Me.FfinTextEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(846, 290, 250, 350))
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(780, 449)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        'TipoDocumentoLookUpEdit
        Me.TipoDocumentoLookUpEdit.Location = New System.Drawing.Point(147, 36)
        Me.TipoDocumentoLookUpEdit.MenuManager = Me.RibbonControl
        Me.TipoDocumentoLookUpEdit.Name = "TipoDocumentoLookUpEdit"
        Me.TipoDocumentoLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TipoDocumentoLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("TypeDocument", "Tipo"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Description", "Descripción")})
        Me.TipoDocumentoLookUpEdit.Size = New System.Drawing.Size(621, 20)
        Me.TipoDocumentoLookUpEdit.StyleController = Me.LayoutControl1
        Me.TipoDocumentoLookUpEdit.TabIndex = 25
        'RFCTextEdit
        Me.RFCTextEdit.Location = New System.Drawing.Point(147, 60)
        Me.RFCTextEdit.MenuManager = Me.RibbonControl
        Me.RFCTextEdit.Name = "RFCTextEdit"
        Me.RFCTextEdit.Properties.ReadOnly = True
        Me.RFCTextEdit.Size = New System.Drawing.Size(621, 20)
        Me.RFCTextEdit.StyleController = Me.LayoutControl1
        Me.RFCTextEdit.TabIndex = 24
        'ChkEValidaEstatusSAT
        Me.ChkEValidaEstatusSAT.Location = New System.Drawing.Point(12, 84)
        Me.ChkEValidaEstatusSAT.MenuManager = Me.RibbonControl
        Me.ChkEValidaEstatusSAT.Name = "ChkEValidaEstatusSAT"
        Me.ChkEValidaEstatusSAT.Properties.Caption = "Valida Estatus en SAT"
        Me.ChkEValidaEstatusSAT.Size = New System.Drawing.Size(186, 19)
        Me.ChkEValidaEstatusSAT.StyleController = Me.LayoutControl1
        ToolTipTitleItem3.Text = "Valida en SAT"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Indica si el estatus del comprobante que se importará debe tomar el estatus del c" &
    "omprobante en el SAT"
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Soluciones Ejemplo"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        Me.ChkEValidaEstatusSAT.SuperTip = SuperToolTip3
        Me.ChkEValidaEstatusSAT.TabIndex = 23
        'GroupControl1
        Me.GroupControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl1.Controls.Add(Me.ProdTrabajadorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ProdProveedorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ProductoCheckEdit)
        Me.GroupControl1.Controls.Add(Me.TrabajadorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ProveedorCheckEdit)
        Me.GroupControl1.Controls.Add(Me.ClienteCheckEdit)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 107)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(756, 52)
        Me.GroupControl1.TabIndex = 21
        Me.GroupControl1.Text = "Importación Automática de:"
        Me.GroupControl1.Visible = False
        'ProdTrabajadorCheckEdit
        Me.ProdTrabajadorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProdTrabajadorCheckEdit.Location = New System.Drawing.Point(617, 22)
        Me.ProdTrabajadorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProdTrabajadorCheckEdit.Name = "ProdTrabajadorCheckEdit"
        Me.ProdTrabajadorCheckEdit.Properties.Caption = "Productos Trabajador"
        Me.ProdTrabajadorCheckEdit.Size = New System.Drawing.Size(131, 19)
        Me.ProdTrabajadorCheckEdit.TabIndex = 17
        'ProdProveedorCheckEdit
        Me.ProdProveedorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProdProveedorCheckEdit.Location = New System.Drawing.Point(465, 22)
        Me.ProdProveedorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProdProveedorCheckEdit.Name = "ProdProveedorCheckEdit"
        Me.ProdProveedorCheckEdit.Properties.Caption = "Productos Proveedor"
        Me.ProdProveedorCheckEdit.Size = New System.Drawing.Size(129, 19)
        Me.ProdProveedorCheckEdit.TabIndex = 16
        'ProductoCheckEdit
        Me.ProductoCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProductoCheckEdit.Location = New System.Drawing.Point(358, 22)
        Me.ProductoCheckEdit.MenuManager = Me.RibbonControl
        Me.ProductoCheckEdit.Name = "ProductoCheckEdit"
        Me.ProductoCheckEdit.Properties.Caption = "Productos"
        Me.ProductoCheckEdit.Size = New System.Drawing.Size(75, 19)
        Me.ProductoCheckEdit.TabIndex = 15
        'TrabajadorCheckEdit
        Me.TrabajadorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TrabajadorCheckEdit.Location = New System.Drawing.Point(247, 22)
        Me.TrabajadorCheckEdit.MenuManager = Me.RibbonControl
        Me.TrabajadorCheckEdit.Name = "TrabajadorCheckEdit"
        Me.TrabajadorCheckEdit.Properties.Caption = "Trabajadores"
        Me.TrabajadorCheckEdit.Size = New System.Drawing.Size(86, 19)
        Me.TrabajadorCheckEdit.TabIndex = 14
        'ProveedorCheckEdit
        Me.ProveedorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProveedorCheckEdit.Location = New System.Drawing.Point(126, 22)
        Me.ProveedorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProveedorCheckEdit.Name = "ProveedorCheckEdit"
        Me.ProveedorCheckEdit.Properties.Caption = "Proveedores"
        Me.ProveedorCheckEdit.Size = New System.Drawing.Size(89, 19)
        Me.ProveedorCheckEdit.TabIndex = 13
        'ClienteCheckEdit
        Me.ClienteCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ClienteCheckEdit.Location = New System.Drawing.Point(26, 22)
        Me.ClienteCheckEdit.MenuManager = Me.RibbonControl
        Me.ClienteCheckEdit.Name = "ClienteCheckEdit"
        Me.ClienteCheckEdit.Properties.Caption = "Clientes"
        Me.ClienteCheckEdit.Size = New System.Drawing.Size(75, 19)
        Me.ClienteCheckEdit.TabIndex = 12
        'ValidatedFilesGridControl
        Me.ValidatedFilesGridControl.AllowDrop = True
        Me.ValidatedFilesGridControl.Location = New System.Drawing.Point(12, 163)
        Me.ValidatedFilesGridControl.MainView = Me.ValidateFiles1GridView
        Me.ValidatedFilesGridControl.Name = "ValidatedFilesGridControl"
        Me.ValidatedFilesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemHyperLinkEdit2, Me.CFDStructRepositoryItemCheckEdit, Me.OriginalStringRepositoryItemCheckEdit, Me.CertificateRepositoryItemCheckEdit, Me.FoliosRepositoryItemCheckEdit, Me.DigitalSealRepositoryItemCheckEdit, Me.BasicContentRepositoryItemCheckEdit, Me.IsValidRepositoryItemCheckEdit, Me.ImportedRepositoryItemCheckEdit, Me.ResultMessageRepositoryItemMemoEdit, Me.RepositoryItemTextEdit1})
        Me.ValidatedFilesGridControl.Size = New System.Drawing.Size(756, 274)
        Me.ValidatedFilesGridControl.TabIndex = 13
        Me.ValidatedFilesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ValidateFiles1GridView})
        'ValidateFiles1GridView
        Me.ValidateFiles1GridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FileNameGridColumn, Me.NumEmpleadoGridColumn, Me.InvoiceDateGridColumn, Me.EmisorRFCGridColumn, Me.ReceptorRFCGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.UUIDGridColumn, Me.IvaGridColumn, Me.RetencionesGridColumn, Me.SubTotalGridColumn, Me.TotalAmountGridColumn, Me.GridColumnIsValid, Me.GridColumnResult, Me.GridColumn1})
        Me.ValidateFiles1GridView.GridControl = Me.ValidatedFilesGridControl
        Me.ValidateFiles1GridView.Name = "ValidateFiles1GridView"
        Me.ValidateFiles1GridView.OptionsBehavior.Editable = False
        Me.ValidateFiles1GridView.OptionsBehavior.ReadOnly = True
        Me.ValidateFiles1GridView.OptionsView.ShowFooter = True
        Me.ValidateFiles1GridView.OptionsView.ShowPreview = True
        Me.ValidateFiles1GridView.PreviewFieldName = "ResultMessage"
        'FileNameGridColumn
        Me.FileNameGridColumn.Caption = "Archivo"
        Me.FileNameGridColumn.FieldName = "FileName"
        Me.FileNameGridColumn.Name = "FileNameGridColumn"
        Me.FileNameGridColumn.OptionsColumn.ReadOnly = True
        Me.FileNameGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FileName", "{0} Archivos")})
        Me.FileNameGridColumn.Visible = True
        Me.FileNameGridColumn.VisibleIndex = 0
        Me.FileNameGridColumn.Width = 90
        'NumEmpleadoGridColumn
        Me.NumEmpleadoGridColumn.Caption = "Origen"
        Me.NumEmpleadoGridColumn.FieldName = "Origen"
        Me.NumEmpleadoGridColumn.Name = "NumEmpleadoGridColumn"
        Me.NumEmpleadoGridColumn.OptionsColumn.ReadOnly = True
        Me.NumEmpleadoGridColumn.Visible = True
        Me.NumEmpleadoGridColumn.VisibleIndex = 1
        Me.NumEmpleadoGridColumn.Width = 68
        'InvoiceDateGridColumn
        Me.InvoiceDateGridColumn.Caption = "Fecha de Pago"
        Me.InvoiceDateGridColumn.FieldName = "FechaTimbrado"
        Me.InvoiceDateGridColumn.Name = "InvoiceDateGridColumn"
        Me.InvoiceDateGridColumn.OptionsColumn.ReadOnly = True
        Me.InvoiceDateGridColumn.Visible = True
        Me.InvoiceDateGridColumn.VisibleIndex = 2
        Me.InvoiceDateGridColumn.Width = 68
        'EmisorRFCGridColumn
        Me.EmisorRFCGridColumn.Caption = "Emisor RFC"
        Me.EmisorRFCGridColumn.FieldName = "RFCEmisor"
        Me.EmisorRFCGridColumn.Name = "EmisorRFCGridColumn"
        Me.EmisorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.EmisorRFCGridColumn.Visible = True
        Me.EmisorRFCGridColumn.VisibleIndex = 3
        Me.EmisorRFCGridColumn.Width = 68
        'ReceptorRFCGridColumn
        Me.ReceptorRFCGridColumn.Caption = "Receptor RFC"
        Me.ReceptorRFCGridColumn.FieldName = "RFCReceptor"
        Me.ReceptorRFCGridColumn.Name = "ReceptorRFCGridColumn"
        Me.ReceptorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.ReceptorRFCGridColumn.Visible = True
        Me.ReceptorRFCGridColumn.VisibleIndex = 4
        Me.ReceptorRFCGridColumn.Width = 94
        'SerieGridColumn
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.OptionsColumn.ReadOnly = True
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 5
        Me.SerieGridColumn.Width = 63
        'FolioGridColumn
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.OptionsColumn.ReadOnly = True
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 6
        Me.FolioGridColumn.Width = 63
        'UUIDGridColumn
        Me.UUIDGridColumn.Caption = "UUID"
        Me.UUIDGridColumn.FieldName = "UUID"
        Me.UUIDGridColumn.Name = "UUIDGridColumn"
        Me.UUIDGridColumn.Visible = True
        Me.UUIDGridColumn.VisibleIndex = 7
        'IvaGridColumn
        Me.IvaGridColumn.Caption = "IVA"
        Me.IvaGridColumn.DisplayFormat.FormatString = "C"
        Me.IvaGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.IvaGridColumn.FieldName = "Iva"
        Me.IvaGridColumn.Name = "IvaGridColumn"
        Me.IvaGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", "{0:c2}")})
        Me.IvaGridColumn.Visible = True
        Me.IvaGridColumn.VisibleIndex = 8
        'RetencionesGridColumn
        Me.RetencionesGridColumn.Caption = "Retencion"
        Me.RetencionesGridColumn.FieldName = "Retencion"
        Me.RetencionesGridColumn.Name = "RetencionesGridColumn"
        Me.RetencionesGridColumn.Visible = True
        Me.RetencionesGridColumn.VisibleIndex = 9
        'SubTotalGridColumn
        Me.SubTotalGridColumn.Caption = "Subtotal"
        Me.SubTotalGridColumn.DisplayFormat.FormatString = "C"
        Me.SubTotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.SubTotalGridColumn.FieldName = "Subtotal"
        Me.SubTotalGridColumn.Name = "SubTotalGridColumn"
        Me.SubTotalGridColumn.OptionsColumn.ReadOnly = True
        Me.SubTotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "{0:c2}")})
        Me.SubTotalGridColumn.Visible = True
        Me.SubTotalGridColumn.VisibleIndex = 10
        Me.SubTotalGridColumn.Width = 63
        'TotalAmountGridColumn
        Me.TotalAmountGridColumn.Caption = "Total"
        Me.TotalAmountGridColumn.DisplayFormat.FormatString = "C"
        Me.TotalAmountGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalAmountGridColumn.FieldName = "Total"
        Me.TotalAmountGridColumn.Name = "TotalAmountGridColumn"
        Me.TotalAmountGridColumn.OptionsColumn.ReadOnly = True
        Me.TotalAmountGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C}")})
        Me.TotalAmountGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
        Me.TotalAmountGridColumn.Visible = True
        Me.TotalAmountGridColumn.VisibleIndex = 11
        Me.TotalAmountGridColumn.Width = 63
        'GridColumnIsValid
        Me.GridColumnIsValid.Caption = "Estatus"
        Me.GridColumnIsValid.ColumnEdit = Me.IsValidRepositoryItemCheckEdit
        Me.GridColumnIsValid.FieldName = "IsValid"
        Me.GridColumnIsValid.MaxWidth = 60
        Me.GridColumnIsValid.MinWidth = 60
        Me.GridColumnIsValid.Name = "GridColumnIsValid"
        Me.GridColumnIsValid.OptionsColumn.ReadOnly = True
        Me.GridColumnIsValid.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.GridColumnIsValid.Width = 60
        'IsValidRepositoryItemCheckEdit
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.IsValidRepositoryItemCheckEdit.DisplayValueChecked = "1"
        Me.IsValidRepositoryItemCheckEdit.DisplayValueUnchecked = "0"
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        'GridColumnResult
        Me.GridColumnResult.Caption = "Mensaje"
        Me.GridColumnResult.ColumnEdit = Me.ResultMessageRepositoryItemMemoEdit
        Me.GridColumnResult.FieldName = "ResultMessage"
        Me.GridColumnResult.Name = "GridColumnResult"
        Me.GridColumnResult.OptionsColumn.ReadOnly = True
        Me.GridColumnResult.Visible = True
        Me.GridColumnResult.VisibleIndex = 12
        Me.GridColumnResult.Width = 110
        'ResultMessageRepositoryItemMemoEdit
        Me.ResultMessageRepositoryItemMemoEdit.Name = "ResultMessageRepositoryItemMemoEdit"
        'GridColumn1
        Me.GridColumn1.Caption = "FullFileName"
        Me.GridColumn1.FieldName = "FullFileName"
        Me.GridColumn1.Name = "GridColumn1"
        'RepositoryItemHyperLinkEdit2
        Me.RepositoryItemHyperLinkEdit2.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit2.Name = "RepositoryItemHyperLinkEdit2"
        Me.RepositoryItemHyperLinkEdit2.SingleClick = True
        'CFDStructRepositoryItemCheckEdit
        Me.CFDStructRepositoryItemCheckEdit.AutoHeight = False
        Me.CFDStructRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.CFDStructRepositoryItemCheckEdit.Name = "CFDStructRepositoryItemCheckEdit"
        'OriginalStringRepositoryItemCheckEdit
        Me.OriginalStringRepositoryItemCheckEdit.AutoHeight = False
        Me.OriginalStringRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.OriginalStringRepositoryItemCheckEdit.Name = "OriginalStringRepositoryItemCheckEdit"
        'CertificateRepositoryItemCheckEdit
        Me.CertificateRepositoryItemCheckEdit.AutoHeight = False
        Me.CertificateRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.CertificateRepositoryItemCheckEdit.Name = "CertificateRepositoryItemCheckEdit"
        'FoliosRepositoryItemCheckEdit
        Me.FoliosRepositoryItemCheckEdit.AutoHeight = False
        Me.FoliosRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.FoliosRepositoryItemCheckEdit.Name = "FoliosRepositoryItemCheckEdit"
        'DigitalSealRepositoryItemCheckEdit
        Me.DigitalSealRepositoryItemCheckEdit.AutoHeight = False
        Me.DigitalSealRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.DigitalSealRepositoryItemCheckEdit.Name = "DigitalSealRepositoryItemCheckEdit"
        'BasicContentRepositoryItemCheckEdit
        Me.BasicContentRepositoryItemCheckEdit.AutoHeight = False
        Me.BasicContentRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.BasicContentRepositoryItemCheckEdit.Name = "BasicContentRepositoryItemCheckEdit"
        'ImportedRepositoryItemCheckEdit
        Me.ImportedRepositoryItemCheckEdit.AutoHeight = False
        Me.ImportedRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.ImportedRepositoryItemCheckEdit.Name = "ImportedRepositoryItemCheckEdit"
        'RepositoryItemTextEdit1
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.DisplayFormat.FormatString = "{0:c2}"
        Me.RepositoryItemTextEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        'FiniTextEdit
        Me.FiniTextEdit.EditValue = Nothing
        Me.FiniTextEdit.Location = New System.Drawing.Point(147, 12)
        Me.FiniTextEdit.MenuManager = Me.RibbonControl
        Me.FiniTextEdit.Name = "FiniTextEdit"
        Me.FiniTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FiniTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.FiniTextEdit.Properties.Mask.EditMask = ""
        Me.FiniTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        Me.FiniTextEdit.Size = New System.Drawing.Size(241, 20)
        Me.FiniTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem5.Text = "Fecha Inicio"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Fecha mínima de creación del archivo (de Windows) para considerar en la importaci" &
    "ón"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Soluciones Ejemplo"
        SuperToolTip4.Items.Add(ToolTipTitleItem5)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem6)
        Me.FiniTextEdit.SuperTip = SuperToolTip4
        Me.FiniTextEdit.TabIndex = 19
        'FfinTextEdit
        Me.FfinTextEdit.EditValue = Nothing
        Me.FfinTextEdit.Location = New System.Drawing.Point(527, 12)
        Me.FfinTextEdit.MenuManager = Me.RibbonControl
        Me.FfinTextEdit.Name = "FfinTextEdit"
        Me.FfinTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FfinTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.FfinTextEdit.Properties.Mask.EditMask = ""
        Me.FfinTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        Me.FfinTextEdit.Size = New System.Drawing.Size(241, 20)
        Me.FfinTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem7.Text = "Fecha Fin"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Fecha máxima de creación del archivo (de Windows) para considerar en la importaci" &
    "ón"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Soluciones Ejemplo"
        SuperToolTip5.Items.Add(ToolTipTitleItem7)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem8)
        Me.FfinTextEdit.SuperTip = SuperToolTip5
        Me.FfinTextEdit.TabIndex = 20
        'LayoutControlGroup1
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.EmptySpaceItem1, Me.EmptySpaceItem2, Me.LayoutControlItem11, Me.LayoutControlItem10, Me.LayoutControlItem12})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(780, 449)
        Me.LayoutControlGroup1.TextVisible = False
        'LayoutControlItem1
        Me.LayoutControlItem1.Control = Me.ValidatedFilesGridControl
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 151)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(760, 278)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        'LayoutControlItem7
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem7.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem7.Control = Me.FiniTextEdit
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(380, 24)
        Me.LayoutControlItem7.Text = "Fecha Inicio (Creación):"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(132, 13)
        'LayoutControlItem8
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem8.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem8.Control = Me.FfinTextEdit
        Me.LayoutControlItem8.CustomizationFormText = "Fecha Fin (Creación):"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(380, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(380, 24)
        Me.LayoutControlItem8.Text = "Fecha Fin (Creación):"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(132, 13)
        'LayoutControlItem9
        Me.LayoutControlItem9.Control = Me.GroupControl1
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 95)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(760, 56)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        'EmptySpaceItem1
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(190, 72)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(190, 23)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        'EmptySpaceItem2
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(380, 72)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(380, 23)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        'LayoutControlItem11
        Me.LayoutControlItem11.Control = Me.ChkEValidaEstatusSAT
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(190, 23)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        'LayoutControlItem10
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem10.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem10.Control = Me.RFCTextEdit
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem10.Text = "RFC:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(132, 13)
        'LayoutControlItem12
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem12.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem12.Control = Me.TipoDocumentoLookUpEdit
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem12.Text = "Tipo de Documento"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(132, 13)
        'NotifyIcon1
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        'CfdiImportForm2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 610)
        Me.DescripcionFormulario = "Formulario de importación de comprobantes para Distribuidora Ejemplo"
        Me.FechaCreacionFormulario = New Date(2019, 5, 15, 18, 1, 55, 0)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "xGDC110115"
        Me.ProgramadorAutor = "Ing. Juan Pérez Ejemplo"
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
        CType(Me.TipoDocumentoLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RFCTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.FiniTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FiniTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
