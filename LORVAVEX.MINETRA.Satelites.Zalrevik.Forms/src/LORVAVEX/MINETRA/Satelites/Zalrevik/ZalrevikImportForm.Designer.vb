Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
Partial Class ZalrevikImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZalrevikImportForm))
        Me.OpcionesRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ViewersRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SelectSINFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ViewXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ViewPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ViewPrintFormatBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ViewAcknowledgmentXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DownloadsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.DownloadXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DownloadPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DownloadAcknowledgmentBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.UUIDGroupsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.CreateGroupBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowGroupsBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ToolsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ChangeClasificationBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ChangeMonthOrYearBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReportsBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowInformationBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportEspiritBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.EmployeesEspiritBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.UnmarkPolicyBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ValidationsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ValidateVersusSATBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.GridOptionsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ExpandBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CollapseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FilterBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportToExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.FormCtrL_GeneralAgrupaciones = New LORVAVEX.MINETRA.Satelites.Zalrevik.CTRL_GeneralAgrupaciones()
        Me.ImportGrid2Control1 = New DevExpress.XtraGrid.GridControl()
        Me.ImportGrid1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaEmisiongridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaTimbradoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCEmisorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCReceptorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DescuentoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AgrupacionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AgrupacionRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.TipoComprobanteGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RazonSocialEmisorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RazonSocialReceptorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UUIDGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IvaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MonedaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsCancelledGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsCancelledRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.MessageGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.IsValidGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.TipoNominaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PeriodicidadGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PolizaGeneradaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PolizaGeneradaRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.PorcentajeISHGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ImporteISHGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.VersionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FormaDePagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MetodoDePagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AddendagridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.MontoPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoCambioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UUID_ECCOMBUSTIBLEgridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoOperacion_ECCOMBUSTIBLEgridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumeroDeCuenta_ECCOMBUSTIBLEgridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTotal_ECCOMBUSTIBLEgridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Total_ECCOMBUSTIBLEgridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RPTRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.MonthComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.MonthLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.YearLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.SearchSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AnioSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.OrigenLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(LORVAVEX.MINETRA.WinForms.GeneralWaitForm), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.ImportGrid2Control1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportGrid1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AgrupacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PolizaGeneradaRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SelectSINFBarButtonItem, Me.ViewXMLBarButtonItem, Me.ViewPDFBarButtonItem, Me.ViewPrintFormatBarButtonItem, Me.ViewAcknowledgmentXMLBarButtonItem, Me.DownloadXMLBarButtonItem, Me.DownloadPDFBarButtonItem, Me.DownloadAcknowledgmentBarButtonItem, Me.CreateGroupBarButtonItem, Me.ShowGroupsBarButtonItem, Me.ChangeClasificationBarButtonItem, Me.ChangeMonthOrYearBarButtonItem, Me.ReportsBarButtonItem, Me.CancelBarButtonItem, Me.ShowInformationBarButtonItem, Me.ExportEspiritBarButtonItem, Me.EmployeesEspiritBarButtonItem, Me.UnmarkPolicyBarButtonItem, Me.ValidateVersusSATBarButtonItem, Me.ExpandBarButtonItem, Me.CollapseBarButtonItem, Me.FilterBarButtonItem, Me.SearchBarButtonItem, Me.ExportToExcelBarButtonItem, Me.PreviewBarButtonItem})
        Me.RibbonControl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.RibbonControl.MaxItemId = 36
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.OpcionesRibbonPage})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(1272, 160)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.OrigenLabelControl)
        Me.ClientPanel.Controls.Add(Me.MonthComboBoxEdit)
        Me.ClientPanel.Controls.Add(Me.MonthLabelControl)
        Me.ClientPanel.Controls.Add(Me.YearLabelControl)
        Me.ClientPanel.Controls.Add(Me.SearchSimpleButton)
        Me.ClientPanel.Controls.Add(Me.AnioSpinEdit)
        Me.ClientPanel.Controls.Add(Me.SplitContainerControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 160)
        Me.ClientPanel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ClientPanel.Size = New System.Drawing.Size(1272, 602)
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
        'OpcionesRibbonPage
        '
        Me.OpcionesRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ViewersRibbonPageGroup, Me.DownloadsRibbonPageGroup, Me.UUIDGroupsRibbonPageGroup, Me.ToolsRibbonPageGroup, Me.ValidationsRibbonPageGroup, Me.GridOptionsRibbonPageGroup})
        Me.OpcionesRibbonPage.Name = "OpcionesRibbonPage"
        Me.OpcionesRibbonPage.Text = "Opciones"
        '
        'ViewersRibbonPageGroup
        '
        Me.ViewersRibbonPageGroup.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[True]
        Me.ViewersRibbonPageGroup.ItemLinks.Add(Me.SelectSINFBarButtonItem)
        Me.ViewersRibbonPageGroup.ItemLinks.Add(Me.ViewXMLBarButtonItem)
        Me.ViewersRibbonPageGroup.ItemLinks.Add(Me.ViewPDFBarButtonItem)
        Me.ViewersRibbonPageGroup.ItemLinks.Add(Me.ViewPrintFormatBarButtonItem)
        Me.ViewersRibbonPageGroup.ItemLinks.Add(Me.ViewAcknowledgmentXMLBarButtonItem)
        Me.ViewersRibbonPageGroup.Name = "ViewersRibbonPageGroup"
        Me.ViewersRibbonPageGroup.Text = "Visores"
        '
        'SelectSINFBarButtonItem
        '
        Me.SelectSINFBarButtonItem.Caption = "Seleccionar"
        Me.SelectSINFBarButtonItem.Id = 10
        Me.SelectSINFBarButtonItem.ImageOptions.Image = CType(resources.GetObject("SelectSINFBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.SelectSINFBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("SelectSINFBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.SelectSINFBarButtonItem.Name = "SelectSINFBarButtonItem"
        Me.SelectSINFBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.SelectSINFBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ViewXMLBarButtonItem
        '
        Me.ViewXMLBarButtonItem.Caption = "Ver XML"
        Me.ViewXMLBarButtonItem.Id = 11
        Me.ViewXMLBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ViewXMLBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ViewXMLBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ViewXMLBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ViewXMLBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.ViewXMLBarButtonItem.Name = "ViewXMLBarButtonItem"
        Me.ViewXMLBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ViewPDFBarButtonItem
        '
        Me.ViewPDFBarButtonItem.Caption = "Ver PDF"
        Me.ViewPDFBarButtonItem.Id = 12
        Me.ViewPDFBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ViewPDFBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ViewPDFBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ViewPDFBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ViewPDFBarButtonItem.Name = "ViewPDFBarButtonItem"
        Me.ViewPDFBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ViewPrintFormatBarButtonItem
        '
        Me.ViewPrintFormatBarButtonItem.Caption = "Ver Formato"
        Me.ViewPrintFormatBarButtonItem.Id = 13
        Me.ViewPrintFormatBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ViewPrintFormatBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ViewPrintFormatBarButtonItem.ImageOptions.LargeImageIndex = 9
        Me.ViewPrintFormatBarButtonItem.Name = "ViewPrintFormatBarButtonItem"
        Me.ViewPrintFormatBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ViewAcknowledgmentXMLBarButtonItem
        '
        Me.ViewAcknowledgmentXMLBarButtonItem.Caption = "Ver XML Acuse"
        Me.ViewAcknowledgmentXMLBarButtonItem.Id = 14
        Me.ViewAcknowledgmentXMLBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ViewAcknowledgmentXMLBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ViewAcknowledgmentXMLBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ViewAcknowledgmentXMLBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ViewAcknowledgmentXMLBarButtonItem.Name = "ViewAcknowledgmentXMLBarButtonItem"
        Me.ViewAcknowledgmentXMLBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.ViewAcknowledgmentXMLBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'DownloadsRibbonPageGroup
        '
        Me.DownloadsRibbonPageGroup.ItemLinks.Add(Me.DownloadXMLBarButtonItem)
        Me.DownloadsRibbonPageGroup.ItemLinks.Add(Me.DownloadPDFBarButtonItem)
        Me.DownloadsRibbonPageGroup.ItemLinks.Add(Me.DownloadAcknowledgmentBarButtonItem)
        Me.DownloadsRibbonPageGroup.Name = "DownloadsRibbonPageGroup"
        Me.DownloadsRibbonPageGroup.Text = "Descargas"
        '
        'DownloadXMLBarButtonItem
        '
        Me.DownloadXMLBarButtonItem.Caption = "Descargar XML"
        Me.DownloadXMLBarButtonItem.Id = 15
        Me.DownloadXMLBarButtonItem.ImageOptions.Image = CType(resources.GetObject("DownloadXMLBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.DownloadXMLBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("DownloadXMLBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.DownloadXMLBarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.DownloadXMLBarButtonItem.Name = "DownloadXMLBarButtonItem"
        Me.DownloadXMLBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'DownloadPDFBarButtonItem
        '
        Me.DownloadPDFBarButtonItem.Caption = "Descargar PDF"
        Me.DownloadPDFBarButtonItem.Id = 16
        Me.DownloadPDFBarButtonItem.ImageOptions.Image = CType(resources.GetObject("DownloadPDFBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.DownloadPDFBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("DownloadPDFBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.DownloadPDFBarButtonItem.Name = "DownloadPDFBarButtonItem"
        Me.DownloadPDFBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'DownloadAcknowledgmentBarButtonItem
        '
        Me.DownloadAcknowledgmentBarButtonItem.Caption = "Descargar Acuse"
        Me.DownloadAcknowledgmentBarButtonItem.Id = 17
        Me.DownloadAcknowledgmentBarButtonItem.ImageOptions.Image = CType(resources.GetObject("DownloadAcknowledgmentBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.DownloadAcknowledgmentBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("DownloadAcknowledgmentBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.DownloadAcknowledgmentBarButtonItem.Name = "DownloadAcknowledgmentBarButtonItem"
        Me.DownloadAcknowledgmentBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.DownloadAcknowledgmentBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'UUIDGroupsRibbonPageGroup
        '
        Me.UUIDGroupsRibbonPageGroup.ItemLinks.Add(Me.CreateGroupBarButtonItem)
        Me.UUIDGroupsRibbonPageGroup.ItemLinks.Add(Me.ShowGroupsBarButtonItem)
        Me.UUIDGroupsRibbonPageGroup.Name = "UUIDGroupsRibbonPageGroup"
        Me.UUIDGroupsRibbonPageGroup.Text = "Grupos de UUID"
        '
        'CreateGroupBarButtonItem
        '
        Me.CreateGroupBarButtonItem.Caption = "Crear Grupo"
        Me.CreateGroupBarButtonItem.Id = 18
        Me.CreateGroupBarButtonItem.ImageOptions.Image = CType(resources.GetObject("CreateGroupBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.CreateGroupBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("CreateGroupBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CreateGroupBarButtonItem.Name = "CreateGroupBarButtonItem"
        Me.CreateGroupBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ShowGroupsBarButtonItem
        '
        Me.ShowGroupsBarButtonItem.Caption = "Ver Grupos"
        Me.ShowGroupsBarButtonItem.Id = 19
        Me.ShowGroupsBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ShowGroupsBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ShowGroupsBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ShowGroupsBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ShowGroupsBarButtonItem.Name = "ShowGroupsBarButtonItem"
        Me.ShowGroupsBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ToolsRibbonPageGroup
        '
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ChangeClasificationBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ChangeMonthOrYearBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ReportsBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.CancelBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ShowInformationBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ExportEspiritBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.EmployeesEspiritBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.UnmarkPolicyBarButtonItem)
        Me.ToolsRibbonPageGroup.Name = "ToolsRibbonPageGroup"
        Me.ToolsRibbonPageGroup.Text = "Herramientas"
        '
        'ChangeClasificationBarButtonItem
        '
        Me.ChangeClasificationBarButtonItem.Caption = "Cambiar Clasificación"
        Me.ChangeClasificationBarButtonItem.Id = 20
        Me.ChangeClasificationBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ChangeClasificationBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ChangeClasificationBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ChangeClasificationBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ChangeClasificationBarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.ChangeClasificationBarButtonItem.Name = "ChangeClasificationBarButtonItem"
        Me.ChangeClasificationBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ChangeMonthOrYearBarButtonItem
        '
        Me.ChangeMonthOrYearBarButtonItem.Caption = "Cambiar Mes o Año"
        Me.ChangeMonthOrYearBarButtonItem.Id = 21
        Me.ChangeMonthOrYearBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ChangeMonthOrYearBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ChangeMonthOrYearBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ChangeMonthOrYearBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ChangeMonthOrYearBarButtonItem.ImageOptions.LargeImageIndex = 8
        Me.ChangeMonthOrYearBarButtonItem.Name = "ChangeMonthOrYearBarButtonItem"
        Me.ChangeMonthOrYearBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ReportsBarButtonItem
        '
        Me.ReportsBarButtonItem.Caption = "Reportes"
        Me.ReportsBarButtonItem.Id = 22
        Me.ReportsBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ReportsBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ReportsBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ReportsBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ReportsBarButtonItem.Name = "ReportsBarButtonItem"
        Me.ReportsBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'CancelBarButtonItem
        '
        Me.CancelBarButtonItem.Caption = "Cancelar"
        Me.CancelBarButtonItem.Id = 23
        Me.CancelBarButtonItem.ImageOptions.Image = CType(resources.GetObject("CancelBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.CancelBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("CancelBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CancelBarButtonItem.Name = "CancelBarButtonItem"
        Me.CancelBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.CancelBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ShowInformationBarButtonItem
        '
        Me.ShowInformationBarButtonItem.Caption = "Mostrar Información"
        Me.ShowInformationBarButtonItem.Id = 25
        Me.ShowInformationBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ShowInformationBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ShowInformationBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ShowInformationBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ShowInformationBarButtonItem.Name = "ShowInformationBarButtonItem"
        Me.ShowInformationBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ExportEspiritBarButtonItem
        '
        Me.ExportEspiritBarButtonItem.Caption = "Exportar Espirit"
        Me.ExportEspiritBarButtonItem.Id = 26
        Me.ExportEspiritBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ExportEspiritBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ExportEspiritBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ExportEspiritBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ExportEspiritBarButtonItem.Name = "ExportEspiritBarButtonItem"
        '
        'EmployeesEspiritBarButtonItem
        '
        Me.EmployeesEspiritBarButtonItem.Caption = "Trabajadores Expirit"
        Me.EmployeesEspiritBarButtonItem.Id = 27
        Me.EmployeesEspiritBarButtonItem.ImageOptions.Image = CType(resources.GetObject("EmployeesEspiritBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.EmployeesEspiritBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("EmployeesEspiritBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.EmployeesEspiritBarButtonItem.Name = "EmployeesEspiritBarButtonItem"
        '
        'UnmarkPolicyBarButtonItem
        '
        Me.UnmarkPolicyBarButtonItem.Caption = "Desmarcar Póliza"
        Me.UnmarkPolicyBarButtonItem.Id = 28
        Me.UnmarkPolicyBarButtonItem.ImageOptions.Image = CType(resources.GetObject("UnmarkPolicyBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.UnmarkPolicyBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("UnmarkPolicyBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.UnmarkPolicyBarButtonItem.Name = "UnmarkPolicyBarButtonItem"
        Me.UnmarkPolicyBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ValidationsRibbonPageGroup
        '
        Me.ValidationsRibbonPageGroup.ItemLinks.Add(Me.ValidateVersusSATBarButtonItem)
        Me.ValidationsRibbonPageGroup.Name = "ValidationsRibbonPageGroup"
        Me.ValidationsRibbonPageGroup.Text = "Validaciones"
        '
        'ValidateVersusSATBarButtonItem
        '
        Me.ValidateVersusSATBarButtonItem.Caption = "Validar contra SAT"
        Me.ValidateVersusSATBarButtonItem.Id = 29
        Me.ValidateVersusSATBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ValidateVersusSATBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ValidateVersusSATBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ValidateVersusSATBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ValidateVersusSATBarButtonItem.Name = "ValidateVersusSATBarButtonItem"
        Me.ValidateVersusSATBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'GridOptionsRibbonPageGroup
        '
        Me.GridOptionsRibbonPageGroup.ItemLinks.Add(Me.ExpandBarButtonItem)
        Me.GridOptionsRibbonPageGroup.ItemLinks.Add(Me.CollapseBarButtonItem)
        Me.GridOptionsRibbonPageGroup.ItemLinks.Add(Me.FilterBarButtonItem)
        Me.GridOptionsRibbonPageGroup.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.GridOptionsRibbonPageGroup.ItemLinks.Add(Me.ExportToExcelBarButtonItem)
        Me.GridOptionsRibbonPageGroup.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.GridOptionsRibbonPageGroup.Name = "GridOptionsRibbonPageGroup"
        Me.GridOptionsRibbonPageGroup.Text = "Opciones Grid"
        '
        'ExpandBarButtonItem
        '
        Me.ExpandBarButtonItem.Caption = "Expandir"
        Me.ExpandBarButtonItem.Id = 30
        Me.ExpandBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ExpandBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ExpandBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ExpandBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ExpandBarButtonItem.Name = "ExpandBarButtonItem"
        Me.ExpandBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'CollapseBarButtonItem
        '
        Me.CollapseBarButtonItem.Caption = "Colapsar"
        Me.CollapseBarButtonItem.Id = 31
        Me.CollapseBarButtonItem.ImageOptions.Image = CType(resources.GetObject("CollapseBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.CollapseBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("CollapseBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CollapseBarButtonItem.Name = "CollapseBarButtonItem"
        Me.CollapseBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'FilterBarButtonItem
        '
        Me.FilterBarButtonItem.Caption = "Filtrar"
        Me.FilterBarButtonItem.Id = 32
        Me.FilterBarButtonItem.ImageOptions.Image = CType(resources.GetObject("FilterBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.FilterBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("FilterBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.FilterBarButtonItem.Name = "FilterBarButtonItem"
        Me.FilterBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 33
        Me.SearchBarButtonItem.ImageOptions.Image = CType(resources.GetObject("SearchBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.SearchBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("SearchBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        Me.SearchBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ExportToExcelBarButtonItem
        '
        Me.ExportToExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExportToExcelBarButtonItem.Id = 34
        Me.ExportToExcelBarButtonItem.ImageOptions.Image = My.Resources.Resources.Excel_32
        Me.ExportToExcelBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.ExportToExcelBarButtonItem.Name = "ExportToExcelBarButtonItem"
        Me.ExportToExcelBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'PreviewBarButtonItem
        '
        Me.PreviewBarButtonItem.Caption = "Vista Previa"
        Me.PreviewBarButtonItem.Id = 35
        Me.PreviewBarButtonItem.ImageOptions.Image = CType(resources.GetObject("PreviewBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.PreviewBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("PreviewBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.PreviewBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        Me.PreviewBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 43)
        Me.SplitContainerControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.FormCtrL_GeneralAgrupaciones)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.ImportGrid2Control1)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1272, 559)
        Me.SplitContainerControl1.SplitterPosition = 589
        Me.SplitContainerControl1.TabIndex = 18
        '
        'FormCtrL_GeneralAgrupaciones
        '
        Me.FormCtrL_GeneralAgrupaciones.AgrupacionIdList = Nothing
        Me.FormCtrL_GeneralAgrupaciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.FormCtrL_GeneralAgrupaciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormCtrL_GeneralAgrupaciones.EstatusList = Nothing
        Me.FormCtrL_GeneralAgrupaciones.IsCancelledVisible = False
        Me.FormCtrL_GeneralAgrupaciones.IsResumenAnual = False
        Me.FormCtrL_GeneralAgrupaciones.Location = New System.Drawing.Point(0, 0)
        Me.FormCtrL_GeneralAgrupaciones.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.FormCtrL_GeneralAgrupaciones.Name = "FormCtrL_GeneralAgrupaciones"
        Me.FormCtrL_GeneralAgrupaciones.Size = New System.Drawing.Size(589, 559)
        Me.FormCtrL_GeneralAgrupaciones.TabIndex = 0
        '
        'ImportGrid2Control1
        '
        Me.ImportGrid2Control1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportGrid2Control1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ImportGrid2Control1.Location = New System.Drawing.Point(0, 0)
        Me.ImportGrid2Control1.MainView = Me.ImportGrid1View
        Me.ImportGrid2Control1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ImportGrid2Control1.Name = "ImportGrid2Control1"
        Me.ImportGrid2Control1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.AgrupacionRepositoryItemLookUpEdit, Me.RPTRepositoryItemLookUpEdit, Me.IsCancelledRepositoryItemCheckEdit, Me.RepositoryItemMemoEdit1, Me.IsValidRepositoryItemCheckEdit, Me.PolizaGeneradaRepositoryItemCheckEdit, Me.repositoryItemCheckEdit1})
        Me.ImportGrid2Control1.Size = New System.Drawing.Size(677, 559)
        Me.ImportGrid2Control1.TabIndex = 17
        Me.ImportGrid2Control1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ImportGrid1View})
        '
        'ImportGrid1View
        '
        Me.ImportGrid1View.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IdGridColumn, Me.OrigenGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.FechaPagoGridColumn, Me.FechaEmisiongridColumn, Me.FechaTimbradoGridColumn, Me.RFCEmisorGridColumn, Me.RFCReceptorGridColumn, Me.DescuentoGridColumn, Me.TotalGridColumn, Me.AgrupacionGridColumn, Me.TipoComprobanteGridColumn, Me.RazonSocialEmisorGridColumn, Me.RazonSocialReceptorGridColumn, Me.UUIDGridColumn, Me.SubTotalGridColumn, Me.IvaGridColumn, Me.MonedaGridColumn, Me.IsCancelledGridColumn, Me.MessageGridColumn, Me.IsValidGridColumn, Me.TipoNominaGridColumn, Me.PeriodicidadGridColumn, Me.PolizaGeneradaGridColumn, Me.PorcentajeISHGridColumn, Me.ImporteISHGridColumn, Me.VersionGridColumn, Me.FormaDePagoGridColumn, Me.MetodoDePagoGridColumn, Me.AddendagridColumn, Me.MontoPagoGridColumn, Me.TipoCambioGridColumn, Me.UUID_ECCOMBUSTIBLEgridColumn, Me.TipoOperacion_ECCOMBUSTIBLEgridColumn, Me.NumeroDeCuenta_ECCOMBUSTIBLEgridColumn, Me.SubTotal_ECCOMBUSTIBLEgridColumn, Me.Total_ECCOMBUSTIBLEgridColumn})
        Me.ImportGrid1View.CustomizationFormBounds = New System.Drawing.Rectangle(816, 516, 243, 207)
        Me.ImportGrid1View.DetailHeight = 431
        Me.ImportGrid1View.GridControl = Me.ImportGrid2Control1
        Me.ImportGrid1View.GroupCount = 2
        Me.ImportGrid1View.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", Me.TotalGridColumn, "{0:C}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "Id", Me.IdGridColumn, "{0} Registros"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", Me.SubTotalGridColumn, "{0:C}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", Me.IvaGridColumn, "{0:C}")})
        Me.ImportGrid1View.Name = "ImportGrid1View"
        Me.ImportGrid1View.OptionsBehavior.Editable = False
        Me.ImportGrid1View.OptionsBehavior.[ReadOnly] = True
        Me.ImportGrid1View.OptionsView.ColumnAutoWidth = False
        Me.ImportGrid1View.OptionsView.ShowFooter = True
        Me.ImportGrid1View.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.OrigenGridColumn, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.TipoComprobanteGridColumn, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'IdGridColumn
        '
        Me.IdGridColumn.Caption = "Id"
        Me.IdGridColumn.FieldName = "ID"
        Me.IdGridColumn.MinWidth = 23
        Me.IdGridColumn.Name = "IdGridColumn"
        Me.IdGridColumn.OptionsColumn.[ReadOnly] = True
        Me.IdGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "ID", "{0} Registros")})
        Me.IdGridColumn.Visible = True
        Me.IdGridColumn.VisibleIndex = 0
        Me.IdGridColumn.Width = 77
        '
        'OrigenGridColumn
        '
        Me.OrigenGridColumn.Caption = "Origen"
        Me.OrigenGridColumn.FieldName = "Origen"
        Me.OrigenGridColumn.MinWidth = 23
        Me.OrigenGridColumn.Name = "OrigenGridColumn"
        Me.OrigenGridColumn.OptionsColumn.[ReadOnly] = True
        Me.OrigenGridColumn.Visible = True
        Me.OrigenGridColumn.VisibleIndex = 0
        Me.OrigenGridColumn.Width = 87
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.MinWidth = 23
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.OptionsColumn.[ReadOnly] = True
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 1
        Me.SerieGridColumn.Width = 36
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.MinWidth = 23
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.OptionsColumn.[ReadOnly] = True
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 2
        Me.FolioGridColumn.Width = 33
        '
        'FechaPagoGridColumn
        '
        Me.FechaPagoGridColumn.Caption = "Fecha Pago"
        Me.FechaPagoGridColumn.FieldName = "FechaPago"
        Me.FechaPagoGridColumn.MinWidth = 23
        Me.FechaPagoGridColumn.Name = "FechaPagoGridColumn"
        Me.FechaPagoGridColumn.Visible = True
        Me.FechaPagoGridColumn.VisibleIndex = 3
        Me.FechaPagoGridColumn.Width = 87
        '
        'FechaEmisiongridColumn
        '
        Me.FechaEmisiongridColumn.Caption = "Fecha Emisión"
        Me.FechaEmisiongridColumn.DisplayFormat.FormatString = "G"
        Me.FechaEmisiongridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.FechaEmisiongridColumn.FieldName = "FechaFacturacion"
        Me.FechaEmisiongridColumn.MinWidth = 23
        Me.FechaEmisiongridColumn.Name = "FechaEmisiongridColumn"
        Me.FechaEmisiongridColumn.OptionsColumn.[ReadOnly] = True
        Me.FechaEmisiongridColumn.Visible = True
        Me.FechaEmisiongridColumn.VisibleIndex = 4
        Me.FechaEmisiongridColumn.Width = 34
        '
        'FechaTimbradoGridColumn
        '
        Me.FechaTimbradoGridColumn.Caption = "Fecha Timbrado"
        Me.FechaTimbradoGridColumn.DisplayFormat.FormatString = "G"
        Me.FechaTimbradoGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.FechaTimbradoGridColumn.FieldName = "FechaTimbrado"
        Me.FechaTimbradoGridColumn.MinWidth = 23
        Me.FechaTimbradoGridColumn.Name = "FechaTimbradoGridColumn"
        Me.FechaTimbradoGridColumn.OptionsColumn.[ReadOnly] = True
        Me.FechaTimbradoGridColumn.Visible = True
        Me.FechaTimbradoGridColumn.VisibleIndex = 5
        Me.FechaTimbradoGridColumn.Width = 33
        '
        'RFCEmisorGridColumn
        '
        Me.RFCEmisorGridColumn.Caption = "RFC Emisor"
        Me.RFCEmisorGridColumn.FieldName = "RFCEmisor"
        Me.RFCEmisorGridColumn.MinWidth = 23
        Me.RFCEmisorGridColumn.Name = "RFCEmisorGridColumn"
        Me.RFCEmisorGridColumn.OptionsColumn.[ReadOnly] = True
        Me.RFCEmisorGridColumn.Visible = True
        Me.RFCEmisorGridColumn.VisibleIndex = 6
        Me.RFCEmisorGridColumn.Width = 33
        '
        'RFCReceptorGridColumn
        '
        Me.RFCReceptorGridColumn.Caption = "RFC Receptor"
        Me.RFCReceptorGridColumn.FieldName = "RFCReceptor"
        Me.RFCReceptorGridColumn.MinWidth = 23
        Me.RFCReceptorGridColumn.Name = "RFCReceptorGridColumn"
        Me.RFCReceptorGridColumn.OptionsColumn.[ReadOnly] = True
        Me.RFCReceptorGridColumn.Visible = True
        Me.RFCReceptorGridColumn.VisibleIndex = 8
        Me.RFCReceptorGridColumn.Width = 33
        '
        'DescuentoGridColumn
        '
        Me.DescuentoGridColumn.Caption = "Descuento"
        Me.DescuentoGridColumn.DisplayFormat.FormatString = "C"
        Me.DescuentoGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.DescuentoGridColumn.FieldName = "Descuento"
        Me.DescuentoGridColumn.MinWidth = 23
        Me.DescuentoGridColumn.Name = "DescuentoGridColumn"
        Me.DescuentoGridColumn.OptionsColumn.[ReadOnly] = True
        Me.DescuentoGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Descuento", "{0:C}")})
        Me.DescuentoGridColumn.Visible = True
        Me.DescuentoGridColumn.VisibleIndex = 11
        Me.DescuentoGridColumn.Width = 34
        '
        'TotalGridColumn
        '
        Me.TotalGridColumn.Caption = "Total"
        Me.TotalGridColumn.DisplayFormat.FormatString = "C"
        Me.TotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalGridColumn.FieldName = "Total"
        Me.TotalGridColumn.MinWidth = 23
        Me.TotalGridColumn.Name = "TotalGridColumn"
        Me.TotalGridColumn.OptionsColumn.[ReadOnly] = True
        Me.TotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C}")})
        Me.TotalGridColumn.Visible = True
        Me.TotalGridColumn.VisibleIndex = 12
        Me.TotalGridColumn.Width = 34
        '
        'AgrupacionGridColumn
        '
        Me.AgrupacionGridColumn.Caption = "Agrupación"
        Me.AgrupacionGridColumn.ColumnEdit = Me.AgrupacionRepositoryItemLookUpEdit
        Me.AgrupacionGridColumn.FieldName = "AgrupacionId"
        Me.AgrupacionGridColumn.MinWidth = 23
        Me.AgrupacionGridColumn.Name = "AgrupacionGridColumn"
        Me.AgrupacionGridColumn.OptionsColumn.AllowEdit = False
        Me.AgrupacionGridColumn.Width = 87
        '
        'AgrupacionRepositoryItemLookUpEdit
        '
        Me.AgrupacionRepositoryItemLookUpEdit.AutoHeight = False
        Me.AgrupacionRepositoryItemLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AgrupacionRepositoryItemLookUpEdit.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Nombre", "Nombre")})
        Me.AgrupacionRepositoryItemLookUpEdit.Name = "AgrupacionRepositoryItemLookUpEdit"
        Me.AgrupacionRepositoryItemLookUpEdit.NullText = " "
        Me.AgrupacionRepositoryItemLookUpEdit.ReadOnly = True
        '
        'TipoComprobanteGridColumn
        '
        Me.TipoComprobanteGridColumn.Caption = "Tipo comprobante"
        Me.TipoComprobanteGridColumn.FieldName = "TipoComprobante"
        Me.TipoComprobanteGridColumn.MinWidth = 23
        Me.TipoComprobanteGridColumn.Name = "TipoComprobanteGridColumn"
        Me.TipoComprobanteGridColumn.OptionsColumn.[ReadOnly] = True
        Me.TipoComprobanteGridColumn.Visible = True
        Me.TipoComprobanteGridColumn.VisibleIndex = 0
        Me.TipoComprobanteGridColumn.Width = 87
        '
        'RazonSocialEmisorGridColumn
        '
        Me.RazonSocialEmisorGridColumn.Caption = "Razon Social Emisor"
        Me.RazonSocialEmisorGridColumn.FieldName = "RazonSocialEmisor"
        Me.RazonSocialEmisorGridColumn.MinWidth = 23
        Me.RazonSocialEmisorGridColumn.Name = "RazonSocialEmisorGridColumn"
        Me.RazonSocialEmisorGridColumn.Visible = True
        Me.RazonSocialEmisorGridColumn.VisibleIndex = 7
        Me.RazonSocialEmisorGridColumn.Width = 31
        '
        'RazonSocialReceptorGridColumn
        '
        Me.RazonSocialReceptorGridColumn.Caption = "Razon Social Receptor"
        Me.RazonSocialReceptorGridColumn.FieldName = "RazonSocialReceptor"
        Me.RazonSocialReceptorGridColumn.MinWidth = 23
        Me.RazonSocialReceptorGridColumn.Name = "RazonSocialReceptorGridColumn"
        Me.RazonSocialReceptorGridColumn.OptionsColumn.AllowEdit = False
        Me.RazonSocialReceptorGridColumn.Visible = True
        Me.RazonSocialReceptorGridColumn.VisibleIndex = 9
        Me.RazonSocialReceptorGridColumn.Width = 33
        '
        'UUIDGridColumn
        '
        Me.UUIDGridColumn.Caption = "UUID"
        Me.UUIDGridColumn.FieldName = "uuid"
        Me.UUIDGridColumn.MinWidth = 23
        Me.UUIDGridColumn.Name = "UUIDGridColumn"
        Me.UUIDGridColumn.Visible = True
        Me.UUIDGridColumn.VisibleIndex = 10
        Me.UUIDGridColumn.Width = 33
        '
        'SubTotalGridColumn
        '
        Me.SubTotalGridColumn.Caption = "Subtotal"
        Me.SubTotalGridColumn.DisplayFormat.FormatString = "C"
        Me.SubTotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.SubTotalGridColumn.FieldName = "Subtotal"
        Me.SubTotalGridColumn.MinWidth = 23
        Me.SubTotalGridColumn.Name = "SubTotalGridColumn"
        Me.SubTotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "{0:C}")})
        Me.SubTotalGridColumn.Width = 87
        '
        'IvaGridColumn
        '
        Me.IvaGridColumn.Caption = "IVA"
        Me.IvaGridColumn.DisplayFormat.FormatString = "C"
        Me.IvaGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.IvaGridColumn.FieldName = "Iva"
        Me.IvaGridColumn.MinWidth = 23
        Me.IvaGridColumn.Name = "IvaGridColumn"
        Me.IvaGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", "{0:C}")})
        Me.IvaGridColumn.Width = 87
        '
        'MonedaGridColumn
        '
        Me.MonedaGridColumn.Caption = "Moneda"
        Me.MonedaGridColumn.FieldName = "Moneda"
        Me.MonedaGridColumn.MinWidth = 23
        Me.MonedaGridColumn.Name = "MonedaGridColumn"
        Me.MonedaGridColumn.OptionsColumn.AllowEdit = False
        Me.MonedaGridColumn.OptionsColumn.[ReadOnly] = True
        Me.MonedaGridColumn.Visible = True
        Me.MonedaGridColumn.VisibleIndex = 13
        Me.MonedaGridColumn.Width = 34
        '
        'IsCancelledGridColumn
        '
        Me.IsCancelledGridColumn.Caption = "Cancelada"
        Me.IsCancelledGridColumn.ColumnEdit = Me.IsCancelledRepositoryItemCheckEdit
        Me.IsCancelledGridColumn.FieldName = "Cancelado"
        Me.IsCancelledGridColumn.MinWidth = 23
        Me.IsCancelledGridColumn.Name = "IsCancelledGridColumn"
        Me.IsCancelledGridColumn.Width = 87
        '
        'IsCancelledRepositoryItemCheckEdit
        '
        Me.IsCancelledRepositoryItemCheckEdit.AutoHeight = False
        Me.IsCancelledRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.IsCancelledRepositoryItemCheckEdit.Name = "IsCancelledRepositoryItemCheckEdit"
        '
        'MessageGridColumn
        '
        Me.MessageGridColumn.Caption = "Información"
        Me.MessageGridColumn.ColumnEdit = Me.RepositoryItemMemoEdit1
        Me.MessageGridColumn.FieldName = "Informacion"
        Me.MessageGridColumn.MinWidth = 23
        Me.MessageGridColumn.Name = "MessageGridColumn"
        Me.MessageGridColumn.OptionsColumn.AllowEdit = False
        Me.MessageGridColumn.OptionsColumn.[ReadOnly] = True
        Me.MessageGridColumn.Width = 87
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'IsValidGridColumn
        '
        Me.IsValidGridColumn.Caption = "Es Valida"
        Me.IsValidGridColumn.ColumnEdit = Me.IsValidRepositoryItemCheckEdit
        Me.IsValidGridColumn.FieldName = "IsValid"
        Me.IsValidGridColumn.MinWidth = 23
        Me.IsValidGridColumn.Name = "IsValidGridColumn"
        Me.IsValidGridColumn.OptionsColumn.AllowEdit = False
        Me.IsValidGridColumn.OptionsColumn.[ReadOnly] = True
        Me.IsValidGridColumn.Width = 87
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        '
        'TipoNominaGridColumn
        '
        Me.TipoNominaGridColumn.Caption = "Tipo Nomina"
        Me.TipoNominaGridColumn.FieldName = "TipoNomina"
        Me.TipoNominaGridColumn.MinWidth = 23
        Me.TipoNominaGridColumn.Name = "TipoNominaGridColumn"
        Me.TipoNominaGridColumn.Width = 87
        '
        'PeriodicidadGridColumn
        '
        Me.PeriodicidadGridColumn.Caption = "Periodicidad"
        Me.PeriodicidadGridColumn.FieldName = "PeriodicidadPago"
        Me.PeriodicidadGridColumn.MinWidth = 23
        Me.PeriodicidadGridColumn.Name = "PeriodicidadGridColumn"
        Me.PeriodicidadGridColumn.Width = 87
        '
        'PolizaGeneradaGridColumn
        '
        Me.PolizaGeneradaGridColumn.Caption = "¿Poliza Generada?"
        Me.PolizaGeneradaGridColumn.ColumnEdit = Me.PolizaGeneradaRepositoryItemCheckEdit
        Me.PolizaGeneradaGridColumn.FieldName = "PolizaGenerada"
        Me.PolizaGeneradaGridColumn.MinWidth = 23
        Me.PolizaGeneradaGridColumn.Name = "PolizaGeneradaGridColumn"
        Me.PolizaGeneradaGridColumn.OptionsColumn.AllowEdit = False
        Me.PolizaGeneradaGridColumn.OptionsColumn.AllowFocus = False
        Me.PolizaGeneradaGridColumn.OptionsColumn.[ReadOnly] = True
        Me.PolizaGeneradaGridColumn.Width = 87
        '
        'PolizaGeneradaRepositoryItemCheckEdit
        '
        Me.PolizaGeneradaRepositoryItemCheckEdit.AutoHeight = False
        Me.PolizaGeneradaRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.PolizaGeneradaRepositoryItemCheckEdit.Name = "PolizaGeneradaRepositoryItemCheckEdit"
        '
        'PorcentajeISHGridColumn
        '
        Me.PorcentajeISHGridColumn.Caption = "Porcentaje ISH"
        Me.PorcentajeISHGridColumn.FieldName = "ISHPorcentaje"
        Me.PorcentajeISHGridColumn.MinWidth = 23
        Me.PorcentajeISHGridColumn.Name = "PorcentajeISHGridColumn"
        Me.PorcentajeISHGridColumn.OptionsColumn.[ReadOnly] = True
        Me.PorcentajeISHGridColumn.Width = 87
        '
        'ImporteISHGridColumn
        '
        Me.ImporteISHGridColumn.Caption = "Importe ISH"
        Me.ImporteISHGridColumn.DisplayFormat.FormatString = "C"
        Me.ImporteISHGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.ImporteISHGridColumn.FieldName = "ISHImporte"
        Me.ImporteISHGridColumn.MinWidth = 23
        Me.ImporteISHGridColumn.Name = "ImporteISHGridColumn"
        Me.ImporteISHGridColumn.OptionsColumn.[ReadOnly] = True
        Me.ImporteISHGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ISHImporte", "{0:C}")})
        Me.ImporteISHGridColumn.Width = 87
        '
        'VersionGridColumn
        '
        Me.VersionGridColumn.Caption = "Versión"
        Me.VersionGridColumn.FieldName = "VersionCFDI"
        Me.VersionGridColumn.MinWidth = 23
        Me.VersionGridColumn.Name = "VersionGridColumn"
        Me.VersionGridColumn.OptionsColumn.[ReadOnly] = True
        Me.VersionGridColumn.Visible = True
        Me.VersionGridColumn.VisibleIndex = 15
        Me.VersionGridColumn.Width = 34
        '
        'FormaDePagoGridColumn
        '
        Me.FormaDePagoGridColumn.Caption = "Forma de Pago"
        Me.FormaDePagoGridColumn.FieldName = "FormaDePago"
        Me.FormaDePagoGridColumn.MinWidth = 23
        Me.FormaDePagoGridColumn.Name = "FormaDePagoGridColumn"
        Me.FormaDePagoGridColumn.OptionsColumn.[ReadOnly] = True
        Me.FormaDePagoGridColumn.Visible = True
        Me.FormaDePagoGridColumn.VisibleIndex = 16
        Me.FormaDePagoGridColumn.Width = 47
        '
        'MetodoDePagoGridColumn
        '
        Me.MetodoDePagoGridColumn.Caption = "Método De Pago"
        Me.MetodoDePagoGridColumn.FieldName = "MetodoDePago"
        Me.MetodoDePagoGridColumn.MinWidth = 23
        Me.MetodoDePagoGridColumn.Name = "MetodoDePagoGridColumn"
        Me.MetodoDePagoGridColumn.OptionsColumn.[ReadOnly] = True
        Me.MetodoDePagoGridColumn.Visible = True
        Me.MetodoDePagoGridColumn.VisibleIndex = 17
        Me.MetodoDePagoGridColumn.Width = 47
        '
        'AddendagridColumn
        '
        Me.AddendagridColumn.Caption = "Addenda"
        Me.AddendagridColumn.ColumnEdit = Me.repositoryItemCheckEdit1
        Me.AddendagridColumn.FieldName = "Addenda"
        Me.AddendagridColumn.MinWidth = 23
        Me.AddendagridColumn.Name = "AddendagridColumn"
        Me.AddendagridColumn.Width = 87
        '
        'repositoryItemCheckEdit1
        '
        Me.repositoryItemCheckEdit1.AutoHeight = False
        Me.repositoryItemCheckEdit1.Name = "repositoryItemCheckEdit1"
        '
        'MontoPagoGridColumn
        '
        Me.MontoPagoGridColumn.Caption = "Monto Pago"
        Me.MontoPagoGridColumn.DisplayFormat.FormatString = "C"
        Me.MontoPagoGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.MontoPagoGridColumn.FieldName = "MontoPago"
        Me.MontoPagoGridColumn.MinWidth = 23
        Me.MontoPagoGridColumn.Name = "MontoPagoGridColumn"
        Me.MontoPagoGridColumn.Width = 87
        '
        'TipoCambioGridColumn
        '
        Me.TipoCambioGridColumn.Caption = "Tipo de Cambio"
        Me.TipoCambioGridColumn.FieldName = "TipoDeCambio"
        Me.TipoCambioGridColumn.MinWidth = 23
        Me.TipoCambioGridColumn.Name = "TipoCambioGridColumn"
        Me.TipoCambioGridColumn.OptionsColumn.AllowEdit = False
        Me.TipoCambioGridColumn.OptionsColumn.[ReadOnly] = True
        Me.TipoCambioGridColumn.Visible = True
        Me.TipoCambioGridColumn.VisibleIndex = 14
        Me.TipoCambioGridColumn.Width = 87
        '
        'UUID_ECCOMBUSTIBLEgridColumn
        '
        Me.UUID_ECCOMBUSTIBLEgridColumn.Caption = "UUID_ECCOMBUSTIBLE"
        Me.UUID_ECCOMBUSTIBLEgridColumn.FieldName = "UUID_ECCombustible"
        Me.UUID_ECCOMBUSTIBLEgridColumn.MinWidth = 23
        Me.UUID_ECCOMBUSTIBLEgridColumn.Name = "UUID_ECCOMBUSTIBLEgridColumn"
        Me.UUID_ECCOMBUSTIBLEgridColumn.Width = 87
        '
        'TipoOperacion_ECCOMBUSTIBLEgridColumn
        '
        Me.TipoOperacion_ECCOMBUSTIBLEgridColumn.Caption = "TipoOperacion_ECCOMBUSTIBLE"
        Me.TipoOperacion_ECCOMBUSTIBLEgridColumn.FieldName = "TipoOperacion_ECCombustible"
        Me.TipoOperacion_ECCOMBUSTIBLEgridColumn.MinWidth = 23
        Me.TipoOperacion_ECCOMBUSTIBLEgridColumn.Name = "TipoOperacion_ECCOMBUSTIBLEgridColumn"
        Me.TipoOperacion_ECCOMBUSTIBLEgridColumn.Width = 87
        '
        'NumeroDeCuenta_ECCOMBUSTIBLEgridColumn
        '
        Me.NumeroDeCuenta_ECCOMBUSTIBLEgridColumn.Caption = "NumeroDeCuenta_ECCOMBUSTIBLE"
        Me.NumeroDeCuenta_ECCOMBUSTIBLEgridColumn.FieldName = "NumeroDeCuenta_ECCombustible"
        Me.NumeroDeCuenta_ECCOMBUSTIBLEgridColumn.MinWidth = 23
        Me.NumeroDeCuenta_ECCOMBUSTIBLEgridColumn.Name = "NumeroDeCuenta_ECCOMBUSTIBLEgridColumn"
        Me.NumeroDeCuenta_ECCOMBUSTIBLEgridColumn.Width = 87
        '
        'SubTotal_ECCOMBUSTIBLEgridColumn
        '
        Me.SubTotal_ECCOMBUSTIBLEgridColumn.Caption = "SubTotal_ECCOMBUSTIBLE"
        Me.SubTotal_ECCOMBUSTIBLEgridColumn.FieldName = "SubTotal_ECCombustible"
        Me.SubTotal_ECCOMBUSTIBLEgridColumn.MinWidth = 23
        Me.SubTotal_ECCOMBUSTIBLEgridColumn.Name = "SubTotal_ECCOMBUSTIBLEgridColumn"
        Me.SubTotal_ECCOMBUSTIBLEgridColumn.Width = 87
        '
        'Total_ECCOMBUSTIBLEgridColumn
        '
        Me.Total_ECCOMBUSTIBLEgridColumn.Caption = "Total_ECCOMBUSTIBLE"
        Me.Total_ECCOMBUSTIBLEgridColumn.FieldName = "Total_ECCombustible"
        Me.Total_ECCOMBUSTIBLEgridColumn.MinWidth = 23
        Me.Total_ECCOMBUSTIBLEgridColumn.Name = "Total_ECCOMBUSTIBLEgridColumn"
        Me.Total_ECCOMBUSTIBLEgridColumn.Width = 87
        '
        'RPTRepositoryItemLookUpEdit
        '
        Me.RPTRepositoryItemLookUpEdit.Name = "RPTRepositoryItemLookUpEdit"
        '
        'MonthComboBoxEdit
        '
        Me.MonthComboBoxEdit.Location = New System.Drawing.Point(224, 11)
        Me.MonthComboBoxEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MonthComboBoxEdit.Name = "MonthComboBoxEdit"
        Me.MonthComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MonthComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MonthComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.MonthComboBoxEdit.Size = New System.Drawing.Size(117, 22)
        Me.MonthComboBoxEdit.TabIndex = 23
        '
        'MonthLabelControl
        '
        Me.MonthLabelControl.Location = New System.Drawing.Point(190, 11)
        Me.MonthLabelControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MonthLabelControl.Name = "MonthLabelControl"
        Me.MonthLabelControl.Size = New System.Drawing.Size(28, 16)
        Me.MonthLabelControl.TabIndex = 22
        Me.MonthLabelControl.Text = "Mes:"
        '
        'YearLabelControl
        '
        Me.YearLabelControl.Location = New System.Drawing.Point(10, 11)
        Me.YearLabelControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.YearLabelControl.Name = "YearLabelControl"
        Me.YearLabelControl.Size = New System.Drawing.Size(27, 16)
        Me.YearLabelControl.TabIndex = 21
        Me.YearLabelControl.Text = "Año:"
        '
        'SearchSimpleButton
        '
        Me.SearchSimpleButton.Location = New System.Drawing.Point(360, 7)
        Me.SearchSimpleButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SearchSimpleButton.Name = "SearchSimpleButton"
        Me.SearchSimpleButton.Size = New System.Drawing.Size(87, 28)
        Me.SearchSimpleButton.TabIndex = 20
        Me.SearchSimpleButton.Text = "Buscar"
        '
        'AnioSpinEdit
        '
        Me.AnioSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.AnioSpinEdit.Location = New System.Drawing.Point(44, 11)
        Me.AnioSpinEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AnioSpinEdit.Name = "AnioSpinEdit"
        Me.AnioSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.AnioSpinEdit.Properties.DisplayFormat.FormatString = "{0:F0}"
        Me.AnioSpinEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AnioSpinEdit.Properties.IsFloatValue = False
        Me.AnioSpinEdit.Properties.Mask.EditMask = "F00"
        Me.AnioSpinEdit.Size = New System.Drawing.Size(117, 22)
        Me.AnioSpinEdit.TabIndex = 19
        '
        'OrigenLabelControl
        '
        Me.OrigenLabelControl.Location = New System.Drawing.Point(584, 12)
        Me.OrigenLabelControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OrigenLabelControl.Name = "OrigenLabelControl"
        Me.OrigenLabelControl.Size = New System.Drawing.Size(0, 16)
        Me.OrigenLabelControl.TabIndex = 24
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'ZalrevikImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1272, 799)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC490010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Name = "xGDC490010"
        Me.ProgramadorAutor = "Autor Ejemplo"
        Me.ProgramadorUltimaModificación = "Autor Ejemplo"
        Me.Text = "Comprobantes Importados."
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.ImportGrid2Control1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportGrid1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AgrupacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PolizaGeneradaRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
