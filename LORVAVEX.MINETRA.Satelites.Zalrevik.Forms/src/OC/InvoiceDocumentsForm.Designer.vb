Namespace OC
Partial Class InvoiceDocumentsForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceDocumentsForm))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.FacturasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.FacturasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FhaAltaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UserRegisterGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaEmisionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaTimbradoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCEmisorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCReceptorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DescuentoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AgrupacionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoComprobanteGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RazonSocialEmisorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RazonSocialReceptorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UUIDGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IvaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MonedaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsCancelledGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MessageGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsValidGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoNominaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PeriodicidadGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PolizaGeneradaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PorcentajeISHGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ImporteISHGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.VersionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FormaDePagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MetodoDePagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AddendagridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MontoPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoCambioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrdenCompraGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PartidaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProjectKeyGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProjectIdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EmpresaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ContratoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EstatusGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ExistsFilesGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FilesRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ExistsNotesGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NotesRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ExistsContratosGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ContratosRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ProrrateoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProrrateoRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FolioPolizaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoContabilizacionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenSystemGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RejectedGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RechazadoItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.MotivoRechazoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AgrupacionRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RPTRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.IsCancelledRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.PolizaGeneradaRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.repositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.AnioSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.MesComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SearchSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.EstatusComboBoxEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.TodoCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ShowXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowFormatBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowContratoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowDocProrrateoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.DownloadXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DownloadPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DownloadAcuseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PrepolizaBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ContabilizarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ContabilizacionManualBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowPolizaBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseOCBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.AdjuntarArchivoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.AdjuntarNotasBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnRechazarFactura = New DevExpress.XtraBars.BarButtonItem()
        Me.CambiarGastosBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.FacturasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FacturasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilesRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NotesRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContratosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProrrateoRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RechazadoItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AgrupacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PolizaGeneradaRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MesComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EstatusComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TodoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ShowXMLBarButtonItem, Me.ShowFormatBarButtonItem, Me.ShowPDFBarButtonItem, Me.DownloadXMLBarButtonItem, Me.DownloadPDFBarButtonItem, Me.DownloadAcuseBarButtonItem, Me.PrepolizaBarButtonItem, Me.ContabilizarBarButtonItem, Me.ContabilizacionManualBarButtonItem, Me.ExportExcelBarButtonItem, Me.ShowContratoBarButtonItem, Me.AdjuntarArchivoBarButtonItem, Me.AdjuntarNotasBarButtonItem, Me.ShowPolizaBarButtonItem, Me.ShowDocProrrateoBarButtonItem, Me.CloseOCBarButtonItem, Me.BtnRechazarFactura, Me.CambiarGastosBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 34
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(788, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(788, 424)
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
        Me.LayoutControl1.Controls.Add(Me.FacturasGridControl)
        Me.LayoutControl1.Controls.Add(Me.AnioSpinEdit)
        Me.LayoutControl1.Controls.Add(Me.MesComboBoxEdit)
        Me.LayoutControl1.Controls.Add(Me.SearchSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.EstatusComboBoxEdit)
        Me.LayoutControl1.Controls.Add(Me.TodoCheckEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(788, 424)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'FacturasGridControl
        '
        Me.FacturasGridControl.Location = New System.Drawing.Point(12, 38)
        Me.FacturasGridControl.MainView = Me.FacturasGridView
        Me.FacturasGridControl.MenuManager = Me.RibbonControl
        Me.FacturasGridControl.Name = "FacturasGridControl"
        Me.FacturasGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.AgrupacionRepositoryItemLookUpEdit, Me.RPTRepositoryItemLookUpEdit, Me.IsCancelledRepositoryItemCheckEdit, Me.RepositoryItemMemoEdit1, Me.IsValidRepositoryItemCheckEdit, Me.PolizaGeneradaRepositoryItemCheckEdit, Me.repositoryItemCheckEdit1, Me.FilesRepositoryItemCheckEdit, Me.NotesRepositoryItemCheckEdit, Me.ContratosRepositoryItemCheckEdit, Me.ProrrateoRepositoryItemCheckEdit, Me.RechazadoItemCheckEdit})
        Me.FacturasGridControl.Size = New System.Drawing.Size(764, 374)
        Me.FacturasGridControl.TabIndex = 7
        Me.FacturasGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.FacturasGridView})
        '
        'FacturasGridView
        '
        Me.FacturasGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IdGridColumn, Me.FhaAltaGridColumn, Me.UserRegisterGridColumn, Me.OrigenGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.FechaPagoGridColumn, Me.FechaEmisionGridColumn, Me.FechaTimbradoGridColumn, Me.RFCEmisorGridColumn, Me.RFCReceptorGridColumn, Me.DescuentoGridColumn, Me.TotalGridColumn, Me.AgrupacionGridColumn, Me.TipoComprobanteGridColumn, Me.RazonSocialEmisorGridColumn, Me.RazonSocialReceptorGridColumn, Me.UUIDGridColumn, Me.SubTotalGridColumn, Me.IvaGridColumn, Me.MonedaGridColumn, Me.IsCancelledGridColumn, Me.MessageGridColumn, Me.IsValidGridColumn, Me.TipoNominaGridColumn, Me.PeriodicidadGridColumn, Me.PolizaGeneradaGridColumn, Me.PorcentajeISHGridColumn, Me.ImporteISHGridColumn, Me.VersionGridColumn, Me.FormaDePagoGridColumn, Me.MetodoDePagoGridColumn, Me.AddendagridColumn, Me.MontoPagoGridColumn, Me.TipoCambioGridColumn, Me.OrdenCompraGridColumn, Me.PartidaGridColumn, Me.ProjectKeyGridColumn, Me.ProjectIdGridColumn, Me.EmpresaGridColumn, Me.ContratoGridColumn, Me.EstatusGridColumn, Me.ExistsFilesGridColumn, Me.ExistsNotesGridColumn, Me.ExistsContratosGridColumn, Me.ProrrateoGridColumn, Me.FolioPolizaGridColumn, Me.TipoContabilizacionGridColumn, Me.OrigenSystemGridColumn, Me.RejectedGridColumn, Me.MotivoRechazoGridColumn})
        Me.FacturasGridView.CustomizationFormBounds = New System.Drawing.Rectangle(594, 380, 252, 266)
        Me.FacturasGridView.GridControl = Me.FacturasGridControl
        Me.FacturasGridView.GroupCount = 1
        Me.FacturasGridView.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "NUM_DOC", Me.IdGridColumn, "{0} Registros")})
        Me.FacturasGridView.Name = "FacturasGridView"
        Me.FacturasGridView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.FacturasGridView.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.FacturasGridView.OptionsBehavior.Editable = False
        Me.FacturasGridView.OptionsBehavior.ReadOnly = True
        Me.FacturasGridView.OptionsMenu.ShowFooterItem = True
        Me.FacturasGridView.OptionsView.ShowFooter = True
        Me.FacturasGridView.OptionsView.ShowViewCaption = True
        Me.FacturasGridView.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.EmpresaGridColumn, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.FacturasGridView.ViewCaption = "Facturas recibidas"
        '
        'IdGridColumn
        '
        Me.IdGridColumn.Caption = "Id"
        Me.IdGridColumn.FieldName = "NUM_DOC"
        Me.IdGridColumn.Name = "IdGridColumn"
        Me.IdGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "NUM_DOC", "{0} Registros")})
        Me.IdGridColumn.Visible = True
        Me.IdGridColumn.VisibleIndex = 0
        Me.IdGridColumn.Width = 63
        '
        'FhaAltaGridColumn
        '
        Me.FhaAltaGridColumn.Caption = "Fecha Registro"
        Me.FhaAltaGridColumn.FieldName = "FhaRegistro"
        Me.FhaAltaGridColumn.Name = "FhaAltaGridColumn"
        Me.FhaAltaGridColumn.Visible = True
        Me.FhaAltaGridColumn.VisibleIndex = 31
        '
        'UserRegisterGridColumn
        '
        Me.UserRegisterGridColumn.Caption = "Usuario Alta"
        Me.UserRegisterGridColumn.FieldName = "UsuarioAlta"
        Me.UserRegisterGridColumn.Name = "UserRegisterGridColumn"
        Me.UserRegisterGridColumn.Visible = True
        Me.UserRegisterGridColumn.VisibleIndex = 30
        '
        'OrigenGridColumn
        '
        Me.OrigenGridColumn.Caption = "Origen"
        Me.OrigenGridColumn.FieldName = "Origen"
        Me.OrigenGridColumn.Name = "OrigenGridColumn"
        Me.OrigenGridColumn.Visible = True
        Me.OrigenGridColumn.VisibleIndex = 6
        Me.OrigenGridColumn.Width = 48
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 1
        Me.SerieGridColumn.Width = 45
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 2
        Me.FolioGridColumn.Width = 40
        '
        'FechaPagoGridColumn
        '
        Me.FechaPagoGridColumn.Caption = "Fecha Pago"
        Me.FechaPagoGridColumn.FieldName = "FechaPago"
        Me.FechaPagoGridColumn.Name = "FechaPagoGridColumn"
        Me.FechaPagoGridColumn.Visible = True
        Me.FechaPagoGridColumn.VisibleIndex = 3
        Me.FechaPagoGridColumn.Width = 66
        '
        'FechaEmisionGridColumn
        '
        Me.FechaEmisionGridColumn.Caption = "Fecha Emisión"
        Me.FechaEmisionGridColumn.FieldName = "FechaFacturacion"
        Me.FechaEmisionGridColumn.Name = "FechaEmisionGridColumn"
        Me.FechaEmisionGridColumn.Visible = True
        Me.FechaEmisionGridColumn.VisibleIndex = 4
        Me.FechaEmisionGridColumn.Width = 77
        '
        'FechaTimbradoGridColumn
        '
        Me.FechaTimbradoGridColumn.Caption = "Fecha Timbrado"
        Me.FechaTimbradoGridColumn.FieldName = "FechaTimbrado"
        Me.FechaTimbradoGridColumn.Name = "FechaTimbradoGridColumn"
        Me.FechaTimbradoGridColumn.Visible = True
        Me.FechaTimbradoGridColumn.VisibleIndex = 8
        Me.FechaTimbradoGridColumn.Width = 86
        '
        'RFCEmisorGridColumn
        '
        Me.RFCEmisorGridColumn.Caption = "RFC Emisor"
        Me.RFCEmisorGridColumn.FieldName = "RFCEmisor"
        Me.RFCEmisorGridColumn.Name = "RFCEmisorGridColumn"
        Me.RFCEmisorGridColumn.Visible = True
        Me.RFCEmisorGridColumn.VisibleIndex = 5
        Me.RFCEmisorGridColumn.Width = 78
        '
        'RFCReceptorGridColumn
        '
        Me.RFCReceptorGridColumn.Caption = "RFC Receptor"
        Me.RFCReceptorGridColumn.FieldName = "RFCReceptor"
        Me.RFCReceptorGridColumn.Name = "RFCReceptorGridColumn"
        Me.RFCReceptorGridColumn.Visible = True
        Me.RFCReceptorGridColumn.VisibleIndex = 9
        Me.RFCReceptorGridColumn.Width = 77
        '
        'DescuentoGridColumn
        '
        Me.DescuentoGridColumn.Caption = "Descuento"
        Me.DescuentoGridColumn.FieldName = "Descuento"
        Me.DescuentoGridColumn.Name = "DescuentoGridColumn"
        Me.DescuentoGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Descuento", "{0:C}")})
        Me.DescuentoGridColumn.Visible = True
        Me.DescuentoGridColumn.VisibleIndex = 10
        Me.DescuentoGridColumn.Width = 61
        '
        'TotalGridColumn
        '
        Me.TotalGridColumn.Caption = "Total"
        Me.TotalGridColumn.FieldName = "Total"
        Me.TotalGridColumn.Name = "TotalGridColumn"
        Me.TotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C}")})
        Me.TotalGridColumn.Visible = True
        Me.TotalGridColumn.VisibleIndex = 11
        Me.TotalGridColumn.Width = 34
        '
        'AgrupacionGridColumn
        '
        Me.AgrupacionGridColumn.Caption = "Agrupación"
        Me.AgrupacionGridColumn.FieldName = "AgrupacionId"
        Me.AgrupacionGridColumn.Name = "AgrupacionGridColumn"
        '
        'TipoComprobanteGridColumn
        '
        Me.TipoComprobanteGridColumn.Caption = "Tipo Comprobante"
        Me.TipoComprobanteGridColumn.FieldName = "TipoComprobante"
        Me.TipoComprobanteGridColumn.Name = "TipoComprobanteGridColumn"
        Me.TipoComprobanteGridColumn.Visible = True
        Me.TipoComprobanteGridColumn.VisibleIndex = 7
        Me.TipoComprobanteGridColumn.Width = 98
        '
        'RazonSocialEmisorGridColumn
        '
        Me.RazonSocialEmisorGridColumn.Caption = "Razon Social Emisor"
        Me.RazonSocialEmisorGridColumn.FieldName = "RazonSocialEmisor"
        Me.RazonSocialEmisorGridColumn.Name = "RazonSocialEmisorGridColumn"
        Me.RazonSocialEmisorGridColumn.Visible = True
        Me.RazonSocialEmisorGridColumn.VisibleIndex = 12
        Me.RazonSocialEmisorGridColumn.Width = 104
        '
        'RazonSocialReceptorGridColumn
        '
        Me.RazonSocialReceptorGridColumn.Caption = "Razon Social Receptor"
        Me.RazonSocialReceptorGridColumn.FieldName = "RazonSocialReceptor"
        Me.RazonSocialReceptorGridColumn.Name = "RazonSocialReceptorGridColumn"
        Me.RazonSocialReceptorGridColumn.Visible = True
        Me.RazonSocialReceptorGridColumn.VisibleIndex = 13
        Me.RazonSocialReceptorGridColumn.Width = 117
        '
        'UUIDGridColumn
        '
        Me.UUIDGridColumn.Caption = "UUID"
        Me.UUIDGridColumn.FieldName = "UUID"
        Me.UUIDGridColumn.Name = "UUIDGridColumn"
        Me.UUIDGridColumn.Visible = True
        Me.UUIDGridColumn.VisibleIndex = 14
        Me.UUIDGridColumn.Width = 35
        '
        'SubTotalGridColumn
        '
        Me.SubTotalGridColumn.Caption = "Subtotal"
        Me.SubTotalGridColumn.DisplayFormat.FormatString = "C"
        Me.SubTotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.SubTotalGridColumn.FieldName = "Subtotal"
        Me.SubTotalGridColumn.Name = "SubTotalGridColumn"
        Me.SubTotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "{0:C}")})
        '
        'IvaGridColumn
        '
        Me.IvaGridColumn.Caption = "IVA"
        Me.IvaGridColumn.FieldName = "Iva"
        Me.IvaGridColumn.Name = "IvaGridColumn"
        '
        'MonedaGridColumn
        '
        Me.MonedaGridColumn.Caption = "Moneda"
        Me.MonedaGridColumn.FieldName = "Moneda"
        Me.MonedaGridColumn.Name = "MonedaGridColumn"
        Me.MonedaGridColumn.Visible = True
        Me.MonedaGridColumn.VisibleIndex = 15
        Me.MonedaGridColumn.Width = 48
        '
        'IsCancelledGridColumn
        '
        Me.IsCancelledGridColumn.Caption = "Cancelada"
        Me.IsCancelledGridColumn.FieldName = "Cancelado"
        Me.IsCancelledGridColumn.Name = "IsCancelledGridColumn"
        '
        'MessageGridColumn
        '
        Me.MessageGridColumn.Caption = "Información"
        Me.MessageGridColumn.FieldName = "Informacion"
        Me.MessageGridColumn.Name = "MessageGridColumn"
        '
        'IsValidGridColumn
        '
        Me.IsValidGridColumn.Caption = "Es Valida"
        Me.IsValidGridColumn.FieldName = "IsValid"
        Me.IsValidGridColumn.Name = "IsValidGridColumn"
        '
        'TipoNominaGridColumn
        '
        Me.TipoNominaGridColumn.Caption = "Tipo Nomina"
        Me.TipoNominaGridColumn.FieldName = "TipoNomina"
        Me.TipoNominaGridColumn.Name = "TipoNominaGridColumn"
        '
        'PeriodicidadGridColumn
        '
        Me.PeriodicidadGridColumn.Caption = "Periodicidad"
        Me.PeriodicidadGridColumn.FieldName = "PeriodicidadPago"
        Me.PeriodicidadGridColumn.Name = "PeriodicidadGridColumn"
        '
        'PolizaGeneradaGridColumn
        '
        Me.PolizaGeneradaGridColumn.Caption = "¿Poliza Generada?"
        Me.PolizaGeneradaGridColumn.FieldName = "PolizaGenerada"
        Me.PolizaGeneradaGridColumn.Name = "PolizaGeneradaGridColumn"
        '
        'PorcentajeISHGridColumn
        '
        Me.PorcentajeISHGridColumn.Caption = "Porcentaje ISH"
        Me.PorcentajeISHGridColumn.FieldName = "ISHPorcentaje"
        Me.PorcentajeISHGridColumn.Name = "PorcentajeISHGridColumn"
        '
        'ImporteISHGridColumn
        '
        Me.ImporteISHGridColumn.Caption = "Importe ISH"
        Me.ImporteISHGridColumn.FieldName = "ISHImporte"
        Me.ImporteISHGridColumn.Name = "ImporteISHGridColumn"
        '
        'VersionGridColumn
        '
        Me.VersionGridColumn.Caption = "Versión"
        Me.VersionGridColumn.FieldName = "Version"
        Me.VersionGridColumn.Name = "VersionGridColumn"
        Me.VersionGridColumn.Visible = True
        Me.VersionGridColumn.VisibleIndex = 16
        Me.VersionGridColumn.Width = 45
        '
        'FormaDePagoGridColumn
        '
        Me.FormaDePagoGridColumn.Caption = "Forma de Pago"
        Me.FormaDePagoGridColumn.FieldName = "FormaDePago"
        Me.FormaDePagoGridColumn.Name = "FormaDePagoGridColumn"
        Me.FormaDePagoGridColumn.Visible = True
        Me.FormaDePagoGridColumn.VisibleIndex = 17
        Me.FormaDePagoGridColumn.Width = 82
        '
        'MetodoDePagoGridColumn
        '
        Me.MetodoDePagoGridColumn.Caption = "Método De Pago"
        Me.MetodoDePagoGridColumn.FieldName = "MetodoDePago"
        Me.MetodoDePagoGridColumn.Name = "MetodoDePagoGridColumn"
        Me.MetodoDePagoGridColumn.Visible = True
        Me.MetodoDePagoGridColumn.VisibleIndex = 18
        Me.MetodoDePagoGridColumn.Width = 89
        '
        'AddendagridColumn
        '
        Me.AddendagridColumn.Caption = "Addenda"
        Me.AddendagridColumn.FieldName = "Addenda"
        Me.AddendagridColumn.Name = "AddendagridColumn"
        '
        'MontoPagoGridColumn
        '
        Me.MontoPagoGridColumn.Caption = "Monto Pago"
        Me.MontoPagoGridColumn.DisplayFormat.FormatString = "C"
        Me.MontoPagoGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.MontoPagoGridColumn.FieldName = "MontoPago"
        Me.MontoPagoGridColumn.Name = "MontoPagoGridColumn"
        '
        'TipoCambioGridColumn
        '
        Me.TipoCambioGridColumn.Caption = "Tipo de Cambio"
        Me.TipoCambioGridColumn.FieldName = "TipoCambio"
        Me.TipoCambioGridColumn.Name = "TipoCambioGridColumn"
        Me.TipoCambioGridColumn.Visible = True
        Me.TipoCambioGridColumn.VisibleIndex = 19
        Me.TipoCambioGridColumn.Width = 83
        '
        'OrdenCompraGridColumn
        '
        Me.OrdenCompraGridColumn.Caption = "Orden Compra"
        Me.OrdenCompraGridColumn.FieldName = "NoDeOrden"
        Me.OrdenCompraGridColumn.Name = "OrdenCompraGridColumn"
        Me.OrdenCompraGridColumn.Visible = True
        Me.OrdenCompraGridColumn.VisibleIndex = 20
        Me.OrdenCompraGridColumn.Width = 80
        '
        'PartidaGridColumn
        '
        Me.PartidaGridColumn.Caption = "Partida"
        Me.PartidaGridColumn.FieldName = "NoDePedido"
        Me.PartidaGridColumn.Name = "PartidaGridColumn"
        Me.PartidaGridColumn.Visible = True
        Me.PartidaGridColumn.VisibleIndex = 21
        Me.PartidaGridColumn.Width = 71
        '
        'ProjectKeyGridColumn
        '
        Me.ProjectKeyGridColumn.Caption = "Clave Proyecto"
        Me.ProjectKeyGridColumn.FieldName = "ProjectKey"
        Me.ProjectKeyGridColumn.Name = "ProjectKeyGridColumn"
        Me.ProjectKeyGridColumn.Width = 30
        '
        'ProjectIdGridColumn
        '
        Me.ProjectIdGridColumn.Caption = "Id Proyecto"
        Me.ProjectIdGridColumn.FieldName = "ProjectId"
        Me.ProjectIdGridColumn.Name = "ProjectIdGridColumn"
        Me.ProjectIdGridColumn.Width = 36
        '
        'EmpresaGridColumn
        '
        Me.EmpresaGridColumn.Caption = "Empresa"
        Me.EmpresaGridColumn.FieldName = "Empresa"
        Me.EmpresaGridColumn.Name = "EmpresaGridColumn"
        Me.EmpresaGridColumn.Visible = True
        Me.EmpresaGridColumn.VisibleIndex = 24
        '
        'ContratoGridColumn
        '
        Me.ContratoGridColumn.Caption = "Contrato"
        Me.ContratoGridColumn.FieldName = "Contrato"
        Me.ContratoGridColumn.Name = "ContratoGridColumn"
        Me.ContratoGridColumn.Visible = True
        Me.ContratoGridColumn.VisibleIndex = 22
        '
        'EstatusGridColumn
        '
        Me.EstatusGridColumn.Caption = "Estado"
        Me.EstatusGridColumn.FieldName = "Estatus"
        Me.EstatusGridColumn.Name = "EstatusGridColumn"
        '
        'ExistsFilesGridColumn
        '
        Me.ExistsFilesGridColumn.Caption = "Archivos"
        Me.ExistsFilesGridColumn.ColumnEdit = Me.FilesRepositoryItemCheckEdit
        Me.ExistsFilesGridColumn.FieldName = "ExistsFiles"
        Me.ExistsFilesGridColumn.Name = "ExistsFilesGridColumn"
        Me.ExistsFilesGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.ExistsFilesGridColumn.Visible = True
        Me.ExistsFilesGridColumn.VisibleIndex = 23
        '
        'FilesRepositoryItemCheckEdit
        '
        Me.FilesRepositoryItemCheckEdit.AutoHeight = False
        Me.FilesRepositoryItemCheckEdit.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.FilesRepositoryItemCheckEdit.ImageOptions.ImageChecked = CType(resources.GetObject("FilesRepositoryItemCheckEdit.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.FilesRepositoryItemCheckEdit.Name = "FilesRepositoryItemCheckEdit"
        '
        'ExistsNotesGridColumn
        '
        Me.ExistsNotesGridColumn.Caption = "Notas"
        Me.ExistsNotesGridColumn.ColumnEdit = Me.NotesRepositoryItemCheckEdit
        Me.ExistsNotesGridColumn.FieldName = "ExistsNotes"
        Me.ExistsNotesGridColumn.Name = "ExistsNotesGridColumn"
        Me.ExistsNotesGridColumn.Visible = True
        Me.ExistsNotesGridColumn.VisibleIndex = 24
        '
        'NotesRepositoryItemCheckEdit
        '
        Me.NotesRepositoryItemCheckEdit.AutoHeight = False
        Me.NotesRepositoryItemCheckEdit.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.NotesRepositoryItemCheckEdit.ImageOptions.ImageChecked = CType(resources.GetObject("NotesRepositoryItemCheckEdit.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.NotesRepositoryItemCheckEdit.Name = "NotesRepositoryItemCheckEdit"
        '
        'ExistsContratosGridColumn
        '
        Me.ExistsContratosGridColumn.Caption = "Contrato"
        Me.ExistsContratosGridColumn.ColumnEdit = Me.ContratosRepositoryItemCheckEdit
        Me.ExistsContratosGridColumn.FieldName = "ExistsContratos"
        Me.ExistsContratosGridColumn.Name = "ExistsContratosGridColumn"
        Me.ExistsContratosGridColumn.Visible = True
        Me.ExistsContratosGridColumn.VisibleIndex = 25
        '
        'ContratosRepositoryItemCheckEdit
        '
        Me.ContratosRepositoryItemCheckEdit.AutoHeight = False
        Me.ContratosRepositoryItemCheckEdit.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.ContratosRepositoryItemCheckEdit.ImageOptions.ImageChecked = CType(resources.GetObject("ContratosRepositoryItemCheckEdit.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ContratosRepositoryItemCheckEdit.Name = "ContratosRepositoryItemCheckEdit"
        '
        'ProrrateoGridColumn
        '
        Me.ProrrateoGridColumn.Caption = "Prorrateo"
        Me.ProrrateoGridColumn.ColumnEdit = Me.ProrrateoRepositoryItemCheckEdit
        Me.ProrrateoGridColumn.FieldName = "Prorrateo"
        Me.ProrrateoGridColumn.Name = "ProrrateoGridColumn"
        Me.ProrrateoGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.ProrrateoGridColumn.Visible = True
        Me.ProrrateoGridColumn.VisibleIndex = 26
        '
        'ProrrateoRepositoryItemCheckEdit
        '
        Me.ProrrateoRepositoryItemCheckEdit.AutoHeight = False
        Me.ProrrateoRepositoryItemCheckEdit.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.ProrrateoRepositoryItemCheckEdit.ImageOptions.ImageChecked = CType(resources.GetObject("ProrrateoRepositoryItemCheckEdit.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ProrrateoRepositoryItemCheckEdit.Name = "ProrrateoRepositoryItemCheckEdit"
        '
        'FolioPolizaGridColumn
        '
        Me.FolioPolizaGridColumn.Caption = "Folio Poliza"
        Me.FolioPolizaGridColumn.FieldName = "CxpFolioPoliza"
        Me.FolioPolizaGridColumn.Name = "FolioPolizaGridColumn"
        Me.FolioPolizaGridColumn.Visible = True
        Me.FolioPolizaGridColumn.VisibleIndex = 27
        '
        'TipoContabilizacionGridColumn
        '
        Me.TipoContabilizacionGridColumn.Caption = "Tipo Contabilización"
        Me.TipoContabilizacionGridColumn.FieldName = "TipoContabilizado"
        Me.TipoContabilizacionGridColumn.Name = "TipoContabilizacionGridColumn"
        Me.TipoContabilizacionGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        Me.TipoContabilizacionGridColumn.Visible = True
        Me.TipoContabilizacionGridColumn.VisibleIndex = 28
        '
        'OrigenSystemGridColumn
        '
        Me.OrigenSystemGridColumn.Caption = "Sistema Origen"
        Me.OrigenSystemGridColumn.FieldName = "OrigenSystem"
        Me.OrigenSystemGridColumn.Name = "OrigenSystemGridColumn"
        Me.OrigenSystemGridColumn.Visible = True
        Me.OrigenSystemGridColumn.VisibleIndex = 29
        '
        'RejectedGridColumn
        '
        Me.RejectedGridColumn.Caption = "Rechazado"
        Me.RejectedGridColumn.ColumnEdit = Me.RechazadoItemCheckEdit
        Me.RejectedGridColumn.FieldName = "Rechazado"
        Me.RejectedGridColumn.Name = "RejectedGridColumn"
        Me.RejectedGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.RejectedGridColumn.Visible = True
        Me.RejectedGridColumn.VisibleIndex = 32
        '
        'RechazadoItemCheckEdit
        '
        Me.RechazadoItemCheckEdit.AccessibleDescription = ""
        Me.RechazadoItemCheckEdit.AutoHeight = False
        Me.RechazadoItemCheckEdit.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.RechazadoItemCheckEdit.ImageOptions.ImageChecked = CType(resources.GetObject("RechazadoItemCheckEdit.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.RechazadoItemCheckEdit.Name = "RechazadoItemCheckEdit"
        Me.RechazadoItemCheckEdit.Tag = "Motivo Rechazo"
        '
        'MotivoRechazoGridColumn
        '
        Me.MotivoRechazoGridColumn.Caption = "Motivo Rechazo"
        Me.MotivoRechazoGridColumn.FieldName = "MotivoRechazo"
        Me.MotivoRechazoGridColumn.Name = "MotivoRechazoGridColumn"
        '
        'AgrupacionRepositoryItemLookUpEdit
        '
        Me.AgrupacionRepositoryItemLookUpEdit.AutoHeight = False
        Me.AgrupacionRepositoryItemLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AgrupacionRepositoryItemLookUpEdit.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Nombre", "Nombre")})
        Me.AgrupacionRepositoryItemLookUpEdit.Name = "AgrupacionRepositoryItemLookUpEdit"
        '
        'RPTRepositoryItemLookUpEdit
        '
        Me.RPTRepositoryItemLookUpEdit.AutoHeight = False
        Me.RPTRepositoryItemLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RPTRepositoryItemLookUpEdit.Name = "RPTRepositoryItemLookUpEdit"
        '
        'IsCancelledRepositoryItemCheckEdit
        '
        Me.IsCancelledRepositoryItemCheckEdit.AutoHeight = False
        Me.IsCancelledRepositoryItemCheckEdit.Name = "IsCancelledRepositoryItemCheckEdit"
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        '
        'PolizaGeneradaRepositoryItemCheckEdit
        '
        Me.PolizaGeneradaRepositoryItemCheckEdit.AutoHeight = False
        Me.PolizaGeneradaRepositoryItemCheckEdit.Name = "PolizaGeneradaRepositoryItemCheckEdit"
        '
        'repositoryItemCheckEdit1
        '
        Me.repositoryItemCheckEdit1.AutoHeight = False
        Me.repositoryItemCheckEdit1.Name = "repositoryItemCheckEdit1"
        '
        'AnioSpinEdit
        '
        Me.AnioSpinEdit.EditValue = New Decimal(New Integer() {2011, 0, 0, 0})
        Me.AnioSpinEdit.Location = New System.Drawing.Point(45, 12)
        Me.AnioSpinEdit.MenuManager = Me.RibbonControl
        Me.AnioSpinEdit.Name = "AnioSpinEdit"
        Me.AnioSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AnioSpinEdit.Properties.IsFloatValue = False
        Me.AnioSpinEdit.Properties.Mask.EditMask = "d"
        Me.AnioSpinEdit.Properties.MaxValue = New Decimal(New Integer() {2050, 0, 0, 0})
        Me.AnioSpinEdit.Properties.MinValue = New Decimal(New Integer() {2011, 0, 0, 0})
        Me.AnioSpinEdit.Size = New System.Drawing.Size(67, 20)
        Me.AnioSpinEdit.StyleController = Me.LayoutControl1
        Me.AnioSpinEdit.TabIndex = 4
        '
        'MesComboBoxEdit
        '
        Me.MesComboBoxEdit.Location = New System.Drawing.Point(154, 12)
        Me.MesComboBoxEdit.MenuManager = Me.RibbonControl
        Me.MesComboBoxEdit.Name = "MesComboBoxEdit"
        Me.MesComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MesComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MesComboBoxEdit.Size = New System.Drawing.Size(87, 20)
        Me.MesComboBoxEdit.StyleController = Me.LayoutControl1
        Me.MesComboBoxEdit.TabIndex = 5
        '
        'SearchSimpleButton
        '
        Me.SearchSimpleButton.Location = New System.Drawing.Point(542, 12)
        Me.SearchSimpleButton.Name = "SearchSimpleButton"
        Me.SearchSimpleButton.Size = New System.Drawing.Size(95, 22)
        Me.SearchSimpleButton.StyleController = Me.LayoutControl1
        Me.SearchSimpleButton.TabIndex = 6
        Me.SearchSimpleButton.Text = "Buscar"
        '
        'EstatusComboBoxEdit
        '
        Me.EstatusComboBoxEdit.Location = New System.Drawing.Point(378, 12)
        Me.EstatusComboBoxEdit.MenuManager = Me.RibbonControl
        Me.EstatusComboBoxEdit.Name = "EstatusComboBoxEdit"
        Me.EstatusComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EstatusComboBoxEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("key", "Estados")})
        Me.EstatusComboBoxEdit.Properties.NullText = ""
        Me.EstatusComboBoxEdit.Properties.PopupSizeable = False
        Me.EstatusComboBoxEdit.Size = New System.Drawing.Size(155, 20)
        Me.EstatusComboBoxEdit.StyleController = Me.LayoutControl1
        Me.EstatusComboBoxEdit.TabIndex = 8
        '
        'TodoCheckEdit
        '
        Me.TodoCheckEdit.Location = New System.Drawing.Point(250, 12)
        Me.TodoCheckEdit.MenuManager = Me.RibbonControl
        Me.TodoCheckEdit.Name = "TodoCheckEdit"
        Me.TodoCheckEdit.Properties.Caption = "Todos"
        Me.TodoCheckEdit.Size = New System.Drawing.Size(76, 20)
        Me.TodoCheckEdit.StyleController = Me.LayoutControl1
        Me.TodoCheckEdit.TabIndex = 9
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem4, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.EmptySpaceItem1, Me.LayoutControlItem5, Me.LayoutControlItem6})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(788, 424)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.AnioSpinEdit
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(109, 26)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(109, 26)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(109, 26)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 0)
        Me.LayoutControlItem1.Text = "Año:"
        Me.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(23, 13)
        Me.LayoutControlItem1.TextToControlDistance = 5
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FacturasGridControl
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(768, 378)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.MesComboBoxEdit
        Me.LayoutControlItem2.Location = New System.Drawing.Point(109, 0)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 0)
        Me.LayoutControlItem2.Text = "Mes:"
        Me.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(23, 13)
        Me.LayoutControlItem2.TextToControlDistance = 5
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.SearchSimpleButton
        Me.LayoutControlItem3.Location = New System.Drawing.Point(530, 0)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(629, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(139, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.EstatusComboBoxEdit
        Me.LayoutControlItem5.Location = New System.Drawing.Point(318, 0)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(212, 26)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(212, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(212, 26)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 0)
        Me.LayoutControlItem5.Text = "Estatus:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(40, 13)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TodoCheckEdit
        Me.LayoutControlItem6.Location = New System.Drawing.Point(238, 0)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(80, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(80, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(80, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.RibbonPageGroup3, Me.RibbonPageGroup4})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Opciones"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ShowXMLBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ShowPDFBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ShowFormatBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ShowContratoBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ShowDocProrrateoBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Visores"
        '
        'ShowXMLBarButtonItem
        '
        Me.ShowXMLBarButtonItem.Caption = "Ver XML"
        Me.ShowXMLBarButtonItem.Id = 9
        Me.ShowXMLBarButtonItem.ImageOptions.Image = My.Resources.Resources.Xml
        Me.ShowXMLBarButtonItem.ImageOptions.LargeImageIndex = 3
        Me.ShowXMLBarButtonItem.Name = "ShowXMLBarButtonItem"
        '
        'ShowPDFBarButtonItem
        '
        Me.ShowPDFBarButtonItem.Caption = "Ver PDF"
        Me.ShowPDFBarButtonItem.Id = 14
        Me.ShowPDFBarButtonItem.ImageOptions.Image = My.Resources.Resources.PDF
        Me.ShowPDFBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.ShowPDFBarButtonItem.Name = "ShowPDFBarButtonItem"
        '
        'ShowFormatBarButtonItem
        '
        Me.ShowFormatBarButtonItem.Caption = "Ver Formato"
        Me.ShowFormatBarButtonItem.Id = 11
        Me.ShowFormatBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ShowFormatBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ShowFormatBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ShowFormatBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ShowFormatBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.ShowFormatBarButtonItem.Name = "ShowFormatBarButtonItem"
        '
        'ShowContratoBarButtonItem
        '
        Me.ShowContratoBarButtonItem.Caption = "Ver Contrato"
        Me.ShowContratoBarButtonItem.Id = 26
        Me.ShowContratoBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ShowContratoBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ShowContratoBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ShowContratoBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ShowContratoBarButtonItem.Name = "ShowContratoBarButtonItem"
        '
        'ShowDocProrrateoBarButtonItem
        '
        Me.ShowDocProrrateoBarButtonItem.Caption = "Ver Doc. Prorrateo"
        Me.ShowDocProrrateoBarButtonItem.Id = 30
        Me.ShowDocProrrateoBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ShowDocProrrateoBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ShowDocProrrateoBarButtonItem.Name = "ShowDocProrrateoBarButtonItem"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.DownloadXMLBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.DownloadPDFBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.DownloadAcuseBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Descargas"
        '
        'DownloadXMLBarButtonItem
        '
        Me.DownloadXMLBarButtonItem.Caption = "Descargar XML"
        Me.DownloadXMLBarButtonItem.Id = 15
        Me.DownloadXMLBarButtonItem.ImageOptions.Image = My.Resources.Resources.Xml_download
        Me.DownloadXMLBarButtonItem.ImageOptions.LargeImageIndex = 5
        Me.DownloadXMLBarButtonItem.Name = "DownloadXMLBarButtonItem"
        '
        'DownloadPDFBarButtonItem
        '
        Me.DownloadPDFBarButtonItem.Caption = "Descargar PDF"
        Me.DownloadPDFBarButtonItem.Id = 16
        Me.DownloadPDFBarButtonItem.ImageOptions.Image = My.Resources.Resources.Pdf_Download
        Me.DownloadPDFBarButtonItem.ImageOptions.LargeImageIndex = 4
        Me.DownloadPDFBarButtonItem.Name = "DownloadPDFBarButtonItem"
        '
        'DownloadAcuseBarButtonItem
        '
        Me.DownloadAcuseBarButtonItem.Caption = "Descargar Acuse"
        Me.DownloadAcuseBarButtonItem.Id = 18
        Me.DownloadAcuseBarButtonItem.ImageOptions.Image = CType(resources.GetObject("DownloadAcuseBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.DownloadAcuseBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("DownloadAcuseBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.DownloadAcuseBarButtonItem.Name = "DownloadAcuseBarButtonItem"
        Me.DownloadAcuseBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PrepolizaBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ContabilizarBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ContabilizacionManualBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ShowPolizaBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.CloseOCBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Contabilidad"
        '
        'PrepolizaBarButtonItem
        '
        Me.PrepolizaBarButtonItem.Caption = "Ver Prepoliza"
        Me.PrepolizaBarButtonItem.Id = 19
        Me.PrepolizaBarButtonItem.ImageOptions.Image = CType(resources.GetObject("PrepolizaBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.PrepolizaBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("PrepolizaBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.PrepolizaBarButtonItem.Name = "PrepolizaBarButtonItem"
        '
        'ContabilizarBarButtonItem
        '
        Me.ContabilizarBarButtonItem.Caption = "Contabilizar"
        Me.ContabilizarBarButtonItem.Id = 22
        Me.ContabilizarBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ContabilizarBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ContabilizarBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ContabilizarBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ContabilizarBarButtonItem.Name = "ContabilizarBarButtonItem"
        '
        'ContabilizacionManualBarButtonItem
        '
        Me.ContabilizacionManualBarButtonItem.Caption = "Contabilizar Manual"
        Me.ContabilizacionManualBarButtonItem.Id = 23
        Me.ContabilizacionManualBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ContabilizacionManualBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ContabilizacionManualBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ContabilizacionManualBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ContabilizacionManualBarButtonItem.Name = "ContabilizacionManualBarButtonItem"
        '
        'ShowPolizaBarButtonItem
        '
        Me.ShowPolizaBarButtonItem.Caption = "Ver Póliza"
        Me.ShowPolizaBarButtonItem.Id = 29
        Me.ShowPolizaBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ShowPolizaBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ShowPolizaBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ShowPolizaBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ShowPolizaBarButtonItem.Name = "ShowPolizaBarButtonItem"
        '
        'CloseOCBarButtonItem
        '
        Me.CloseOCBarButtonItem.Caption = "Cerrar OC"
        Me.CloseOCBarButtonItem.Id = 31
        Me.CloseOCBarButtonItem.ImageOptions.Image = CType(resources.GetObject("CloseOCBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.CloseOCBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("CloseOCBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CloseOCBarButtonItem.Name = "CloseOCBarButtonItem"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.AdjuntarArchivoBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.AdjuntarNotasBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.ExportExcelBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BtnRechazarFactura)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.CambiarGastosBarButtonItem)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Herramientas"
        '
        'AdjuntarArchivoBarButtonItem
        '
        Me.AdjuntarArchivoBarButtonItem.Caption = "Adjuntar archivos"
        Me.AdjuntarArchivoBarButtonItem.Id = 27
        Me.AdjuntarArchivoBarButtonItem.ImageOptions.Image = CType(resources.GetObject("AdjuntarArchivoBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.AdjuntarArchivoBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("AdjuntarArchivoBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.AdjuntarArchivoBarButtonItem.Name = "AdjuntarArchivoBarButtonItem"
        '
        'AdjuntarNotasBarButtonItem
        '
        Me.AdjuntarNotasBarButtonItem.Caption = "Adjuntar notas"
        Me.AdjuntarNotasBarButtonItem.Id = 28
        Me.AdjuntarNotasBarButtonItem.ImageOptions.Image = CType(resources.GetObject("AdjuntarNotasBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.AdjuntarNotasBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("AdjuntarNotasBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.AdjuntarNotasBarButtonItem.Name = "AdjuntarNotasBarButtonItem"
        '
        'ExportExcelBarButtonItem
        '
        Me.ExportExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExportExcelBarButtonItem.Id = 25
        Me.ExportExcelBarButtonItem.ImageOptions.Image = My.Resources.Resources.Excel
        Me.ExportExcelBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ExportExcelBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ExportExcelBarButtonItem.Name = "ExportExcelBarButtonItem"
        '
        'BtnRechazarFactura
        '
        Me.BtnRechazarFactura.Caption = "Rechazar factura"
        Me.BtnRechazarFactura.Id = 32
        Me.BtnRechazarFactura.ImageOptions.Image = CType(resources.GetObject("BtnRechazarFactura.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnRechazarFactura.ImageOptions.LargeImage = CType(resources.GetObject("BtnRechazarFactura.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BtnRechazarFactura.Name = "BtnRechazarFactura"
        '
        'CambiarGastosBarButtonItem
        '
        Me.CambiarGastosBarButtonItem.Caption = "Cambiar Gasto"
        Me.CambiarGastosBarButtonItem.Hint = "Cambiar Gasto"
        Me.CambiarGastosBarButtonItem.Id = 33
        Me.CambiarGastosBarButtonItem.ImageOptions.Image = CType(resources.GetObject("CambiarGastosBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.CambiarGastosBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("CambiarGastosBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CambiarGastosBarButtonItem.Name = "CambiarGastosBarButtonItem"
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Acuse_Xml.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Formato.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "PDF.ico")
        Me.LargeImageCollection.Images.SetKeyName(3, "Xml.ico")
        Me.LargeImageCollection.Images.SetKeyName(4, "Pdf_Download2.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "Xml_download2.png")
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Rechazar factura"
        Me.BarButtonItem2.Id = 32
        Me.BarButtonItem2.ImageOptions.Image = My.Resources.Resources.Symbol_Delete_12x12
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Cambiar gasto"
        Me.BarButtonItem3.Id = 33
        Me.BarButtonItem3.ImageOptions.Image = CType(resources.GetObject("BarButtonItem3.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem3.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem3.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'InvoiceDocumentsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 589)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC490010.IconOptions.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(790, 590)
        Me.Name = "xGDC490010"
        Me.Text = "Facturas recibidas [Multiempresa]"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.FacturasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FacturasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilesRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NotesRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContratosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProrrateoRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RechazadoItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AgrupacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PolizaGeneradaRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MesComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EstatusComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TodoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
