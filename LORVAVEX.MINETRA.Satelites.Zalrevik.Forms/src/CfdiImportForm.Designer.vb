Imports System.Windows.Forms

Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.GeneralFunctions
Imports LORVAVEX.MINETRA.Security

Imports LORVAVEX.MINETRA.Core
Imports LORVAVEX.MINETRA.Core.Common
Imports LORVAVEX.MINETRA.Data
Imports LORVAVEX.MINETRA.WinForms

Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars
Imports DevExpress.Utils

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraPrinting
Imports LORVAVEX.MINETRA.WinForms.Common

Partial Class CfdiImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CfdiImportForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SeleccionarSINFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VerXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VerPdfBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VerPrintFormatBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VerAcuseCanceladoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.DownloadXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DownloadPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DescargarAcuseCanceladoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.CrearGruposBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.GruposBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ToolsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.AgrupacionBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CambiarañoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReportsBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowCancelledBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.TrabajadoresEspiritbarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportarEspiritbarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowInfoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DesmarcarPolizaBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ValidateBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ValidarVsSATBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ExpandBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ColapsBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FiltrarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintPreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.CtrL_GeneralAgrupaciones1 = New LORVAVEX.MINETRA.Satelites.Zalrevik.CTRL_GeneralAgrupaciones()
        Me.ImportGrid2Control1 = New DevExpress.XtraGrid.GridControl()
        Me.ImportGrid1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaEmisionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaTimbradoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCEmisorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCReceptorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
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
        Me.ISHPorcentajeGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ISHImporteGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.VersionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FormaDePagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MetodoDePagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MontoPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DescuentoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RPTRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.AnioSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.SearchSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.MonthComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(GeneralWaitForm), True, True)
        Me.RibbonPageCategory1 = New DevExpress.XtraBars.Ribbon.RibbonPageCategory()
        Me.OrigenLabelControl = New DevExpress.XtraEditors.LabelControl()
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
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ExpandBarButtonItem, Me.ColapsBarButtonItem, Me.VerXMLBarButtonItem, Me.VerPdfBarButtonItem, Me.VerPrintFormatBarButtonItem, Me.AgrupacionBarButtonItem, Me.CambiarañoBarButtonItem, Me.ReportsBarButtonItem, Me.FiltrarBarButtonItem, Me.SearchBarButtonItem, Me.ExportExcelBarButtonItem, Me.PrintPreviewBarButtonItem, Me.DownloadXMLBarButtonItem, Me.DownloadPDFBarButtonItem, Me.SeleccionarSINFBarButtonItem, Me.ShowCancelledBarButtonItem, Me.ShowInfoBarButtonItem, Me.ValidateBarButtonItem, Me.CancelarBarButtonItem, Me.DesmarcarPolizaBarButtonItem, Me.CrearGruposBarButtonItem, Me.GruposBarButtonItem, Me.DescargarAcuseCanceladoBarButtonItem, Me.VerAcuseCanceladoBarButtonItem, Me.ValidarVsSATBarButtonItem, Me.ExportarEspiritbarButtonItem, Me.TrabajadoresEspiritbarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 55
        Me.RibbonControl.OptionsPageCategories.Alignment = DevExpress.XtraBars.Ribbon.RibbonPageCategoryAlignment.Left
        Me.RibbonControl.PageCategories.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageCategory() {Me.RibbonPageCategory1})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2010
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(1127, 158)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.OrigenLabelControl)
        Me.ClientPanel.Controls.Add(Me.MonthComboBoxEdit)
        Me.ClientPanel.Controls.Add(Me.LabelControl2)
        Me.ClientPanel.Controls.Add(Me.LabelControl1)
        Me.ClientPanel.Controls.Add(Me.SearchSimpleButton)
        Me.ClientPanel.Controls.Add(Me.AnioSpinEdit)
        Me.ClientPanel.Controls.Add(Me.SplitContainerControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 158)
        Me.ClientPanel.Size = New System.Drawing.Size(1127, 431)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "1412975925_Revert.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(5, "654d0201.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(6, "document_pdf.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(7, "sales-report.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(8, "toggle-collapse.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(9, "toggle-expand-alt_blue.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(10, "38565.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(11, "download_a.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup5, Me.RibbonPageGroup6, Me.ToolsRibbonPageGroup, Me.RibbonPageGroup4, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Opciones"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SeleccionarSINFBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.VerXMLBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.VerPdfBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.VerPrintFormatBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.VerAcuseCanceladoBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Visores"
        '
        'SeleccionarSINFBarButtonItem
        '
        Me.SeleccionarSINFBarButtonItem.Caption = "Seleccionar"
        Me.SeleccionarSINFBarButtonItem.Id = 25
        Me.SeleccionarSINFBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.SeleccionarSINFBarButtonItem.Name = "SeleccionarSINFBarButtonItem"
        Me.SeleccionarSINFBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'VerXMLBarButtonItem
        '
        Me.VerXMLBarButtonItem.Caption = "Ver XML"
        Me.VerXMLBarButtonItem.Id = 13
        Me.VerXMLBarButtonItem.ImageOptions.ImageIndex = 5
        Me.VerXMLBarButtonItem.ImageOptions.LargeImageIndex = 4
        Me.VerXMLBarButtonItem.Name = "VerXMLBarButtonItem"
        '
        'VerPdfBarButtonItem
        '
        Me.VerPdfBarButtonItem.Caption = "Ver PDF"
        Me.VerPdfBarButtonItem.Id = 14
        Me.VerPdfBarButtonItem.ImageOptions.ImageIndex = 6
        Me.VerPdfBarButtonItem.ImageOptions.LargeImageIndex = 5
        Me.VerPdfBarButtonItem.Name = "VerPdfBarButtonItem"
        '
        'VerPrintFormatBarButtonItem
        '
        Me.VerPrintFormatBarButtonItem.Caption = "Ver Formato"
        Me.VerPrintFormatBarButtonItem.Id = 15
        Me.VerPrintFormatBarButtonItem.ImageOptions.ImageIndex = 7
        Me.VerPrintFormatBarButtonItem.ImageOptions.LargeImageIndex = 21
        Me.VerPrintFormatBarButtonItem.Name = "VerPrintFormatBarButtonItem"
        '
        'VerAcuseCanceladoBarButtonItem
        '
        Me.VerAcuseCanceladoBarButtonItem.Caption = "Ver Acuse Cancelado"
        Me.VerAcuseCanceladoBarButtonItem.Id = 34
        Me.VerAcuseCanceladoBarButtonItem.ImageOptions.LargeImageIndex = 4
        Me.VerAcuseCanceladoBarButtonItem.Name = "VerAcuseCanceladoBarButtonItem"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.DownloadXMLBarButtonItem)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.DownloadPDFBarButtonItem)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.DescargarAcuseCanceladoBarButtonItem)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Descargas"
        '
        'DownloadXMLBarButtonItem
        '
        Me.DownloadXMLBarButtonItem.Caption = "Descargar XML"
        Me.DownloadXMLBarButtonItem.Id = 23
        Me.DownloadXMLBarButtonItem.ImageOptions.ImageIndex = 11
        Me.DownloadXMLBarButtonItem.ImageOptions.LargeImageIndex = 25
        Me.DownloadXMLBarButtonItem.Name = "DownloadXMLBarButtonItem"
        Me.DownloadXMLBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'DownloadPDFBarButtonItem
        '
        Me.DownloadPDFBarButtonItem.Caption = "Descargar PDF"
        Me.DownloadPDFBarButtonItem.Id = 24
        Me.DownloadPDFBarButtonItem.ImageOptions.ImageIndex = 11
        Me.DownloadPDFBarButtonItem.ImageOptions.LargeImageIndex = 25
        Me.DownloadPDFBarButtonItem.Name = "DownloadPDFBarButtonItem"
        Me.DownloadPDFBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'DescargarAcuseCanceladoBarButtonItem
        '
        Me.DescargarAcuseCanceladoBarButtonItem.Caption = "Descargar Acuse Cancelado"
        Me.DescargarAcuseCanceladoBarButtonItem.Id = 33
        Me.DescargarAcuseCanceladoBarButtonItem.ImageOptions.DisabledLargeImageIndex = 25
        Me.DescargarAcuseCanceladoBarButtonItem.Name = "DescargarAcuseCanceladoBarButtonItem"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.CrearGruposBarButtonItem)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.GruposBarButtonItem)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Grupos de UUID"
        '
        'CrearGruposBarButtonItem
        '
        Me.CrearGruposBarButtonItem.Caption = "Crear Grupo de Comprobantes"
        Me.CrearGruposBarButtonItem.Id = 30
        Me.CrearGruposBarButtonItem.ImageOptions.LargeImageIndex = 29
        Me.CrearGruposBarButtonItem.Name = "CrearGruposBarButtonItem"
        '
        'GruposBarButtonItem
        '
        Me.GruposBarButtonItem.Caption = "Ver Grupos de Comprobantes"
        Me.GruposBarButtonItem.Id = 31
        Me.GruposBarButtonItem.ImageOptions.LargeImageIndex = 30
        Me.GruposBarButtonItem.Name = "GruposBarButtonItem"
        '
        'ToolsRibbonPageGroup
        '
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.AgrupacionBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.CambiarañoBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ReportsBarButtonItem, True)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.CancelarBarButtonItem, True)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ShowCancelledBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.TrabajadoresEspiritbarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ExportarEspiritbarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ShowInfoBarButtonItem, True)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.DesmarcarPolizaBarButtonItem)
        Me.ToolsRibbonPageGroup.Name = "ToolsRibbonPageGroup"
        Me.ToolsRibbonPageGroup.Text = "Herramientas"
        '
        'AgrupacionBarButtonItem
        '
        Me.AgrupacionBarButtonItem.Caption = "Cambiar Clasificación"
        Me.AgrupacionBarButtonItem.Id = 16
        Me.AgrupacionBarButtonItem.ImageOptions.LargeImageIndex = 10
        Me.AgrupacionBarButtonItem.Name = "AgrupacionBarButtonItem"
        '
        'CambiarañoBarButtonItem
        '
        Me.CambiarañoBarButtonItem.Caption = "Cambiar Mes o Año"
        Me.CambiarañoBarButtonItem.Id = 17
        Me.CambiarañoBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.CambiarañoBarButtonItem.Name = "CambiarañoBarButtonItem"
        '
        'ReportsBarButtonItem
        '
        Me.ReportsBarButtonItem.Caption = "Reportes"
        Me.ReportsBarButtonItem.Id = 18
        Me.ReportsBarButtonItem.ImageOptions.LargeImageIndex = 23
        Me.ReportsBarButtonItem.Name = "ReportsBarButtonItem"
        '
        'CancelarBarButtonItem
        '
        Me.CancelarBarButtonItem.Caption = "Cancelar"
        Me.CancelarBarButtonItem.Id = 29
        Me.CancelarBarButtonItem.ImageOptions.LargeImageIndex = 28
        Me.CancelarBarButtonItem.Name = "CancelarBarButtonItem"
        '
        'ShowCancelledBarButtonItem
        '
        Me.ShowCancelledBarButtonItem.Caption = "Mostrar Canceladas"
        Me.ShowCancelledBarButtonItem.Id = 26
        Me.ShowCancelledBarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.ShowCancelledBarButtonItem.Name = "ShowCancelledBarButtonItem"
        '
        'TrabajadoresZalbenobarButtonItem
        '
        Me.TrabajadoresEspiritbarButtonItem.Caption = "Trabajadores Zalbeno"
        Me.TrabajadoresEspiritbarButtonItem.Id = 47
        Me.TrabajadoresEspiritbarButtonItem.ImageOptions.LargeImageIndex = 33
        Me.TrabajadoresEspiritbarButtonItem.Name = "TrabajadoresZalbenobarButtonItem"
        '
        'ExportarZalbenobarButtonItem
        '
        Me.ExportarEspiritbarButtonItem.Caption = "Exportar Zalbeno"
        Me.ExportarEspiritbarButtonItem.Id = 46
        Me.ExportarEspiritbarButtonItem.ImageOptions.LargeImageIndex = 32
        Me.ExportarEspiritbarButtonItem.Name = "ExportarZalbenobarButtonItem"
        '
        'ShowInfoBarButtonItem
        '
        Me.ShowInfoBarButtonItem.Caption = "Mostrar información"
        Me.ShowInfoBarButtonItem.Id = 27
        Me.ShowInfoBarButtonItem.ImageOptions.LargeImageIndex = 26
        Me.ShowInfoBarButtonItem.Name = "ShowInfoBarButtonItem"
        '
        'DesmarcarPolizaBarButtonItem
        '
        Me.DesmarcarPolizaBarButtonItem.Caption = "Desmarcar Poliza"
        Me.DesmarcarPolizaBarButtonItem.Description = "Desmarca el comprobante para su poliza pueda ser vuelta a generar."
        Me.DesmarcarPolizaBarButtonItem.Id = 30
        Me.DesmarcarPolizaBarButtonItem.ImageOptions.LargeImageIndex = 29
        Me.DesmarcarPolizaBarButtonItem.Name = "DesmarcarPolizaBarButtonItem"
        ToolTipTitleItem1.Text = "Demarcar Poliza"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Desmarca el comprobante especificado para que su poliza se pueda volver a genera" &
    "r."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.DesmarcarPolizaBarButtonItem.SuperTip = SuperToolTip1
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.ValidateBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.ValidarVsSATBarButtonItem)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Validación"
        '
        'ValidateBarButtonItem
        '
        Me.ValidateBarButtonItem.Caption = "Validar Documentos"
        Me.ValidateBarButtonItem.Id = 28
        Me.ValidateBarButtonItem.ImageOptions.LargeImageIndex = 27
        Me.ValidateBarButtonItem.Name = "ValidateBarButtonItem"
        '
        'ValidarVsSATBarButtonItem
        '
        Me.ValidarVsSATBarButtonItem.Caption = "Validar Contra SAT"
        Me.ValidarVsSATBarButtonItem.Id = 41
        Me.ValidarVsSATBarButtonItem.ImageOptions.LargeImageIndex = 31
        Me.ValidarVsSATBarButtonItem.Name = "ValidarVsSATBarButtonItem"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExpandBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ColapsBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.FiltrarBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.SearchBarButtonItem, True)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportExcelBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Opciones Grid"
        '
        'ExpandBarButtonItem
        '
        Me.ExpandBarButtonItem.Caption = "Expandir"
        Me.ExpandBarButtonItem.Id = 10
        Me.ExpandBarButtonItem.ImageOptions.ImageIndex = 9
        Me.ExpandBarButtonItem.ImageOptions.LargeImageIndex = 20
        Me.ExpandBarButtonItem.Name = "ExpandBarButtonItem"
        Me.ExpandBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'ColapsBarButtonItem
        '
        Me.ColapsBarButtonItem.Caption = "Colapsar"
        Me.ColapsBarButtonItem.Id = 11
        Me.ColapsBarButtonItem.ImageOptions.ImageIndex = 8
        Me.ColapsBarButtonItem.ImageOptions.LargeImageIndex = 19
        Me.ColapsBarButtonItem.Name = "ColapsBarButtonItem"
        Me.ColapsBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'FiltrarBarButtonItem
        '
        Me.FiltrarBarButtonItem.Caption = "Filtrar"
        Me.FiltrarBarButtonItem.Id = 19
        Me.FiltrarBarButtonItem.ImageOptions.ImageIndex = 10
        Me.FiltrarBarButtonItem.ImageOptions.LargeImageIndex = 24
        Me.FiltrarBarButtonItem.Name = "FiltrarBarButtonItem"
        Me.FiltrarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        ToolTipTitleItem3.Text = "Filtrar"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Activa el renglón de filtrado."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "RalleNia"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.FiltrarBarButtonItem.SuperTip = SuperToolTip2
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 20
        Me.SearchBarButtonItem.ImageOptions.LargeImageIndex = 3
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        ToolTipTitleItem5.Text = "Buscar"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Activa el panel de busqueda rápida."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "RalleNia"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.SearchBarButtonItem.SuperTip = SuperToolTip3
        '
        'ExportExcelBarButtonItem
        '
        Me.ExportExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExportExcelBarButtonItem.Id = 21
        Me.ExportExcelBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.ExportExcelBarButtonItem.Name = "ExportExcelBarButtonItem"
        ToolTipTitleItem7.Text = "Exportar a Excel"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Exporta la vista actual de los comprobantes a una hoja de excel."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "RalleNia"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.ExportExcelBarButtonItem.SuperTip = SuperToolTip4
        '
        'PrintPreviewBarButtonItem
        '
        Me.PrintPreviewBarButtonItem.Caption = "Vista Previa"
        Me.PrintPreviewBarButtonItem.Id = 22
        Me.PrintPreviewBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.PrintPreviewBarButtonItem.Name = "PrintPreviewBarButtonItem"
        ToolTipTitleItem9.Text = "Vista previa"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Abre la pantalla de vista previa a la impresión."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "RalleNia"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.PrintPreviewBarButtonItem.SuperTip = SuperToolTip5
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainerControl1.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel1
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 35)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.CtrL_GeneralAgrupaciones1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.ImportGrid2Control1)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1127, 396)
        Me.SplitContainerControl1.SplitterPosition = 505
        Me.SplitContainerControl1.TabIndex = 6
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'CtrL_GeneralAgrupaciones1
        '
        Me.CtrL_GeneralAgrupaciones1.AgrupacionIdList = Nothing
        Me.CtrL_GeneralAgrupaciones1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.CtrL_GeneralAgrupaciones1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrL_GeneralAgrupaciones1.IsCancelledVisible = False
        Me.CtrL_GeneralAgrupaciones1.IsResumenAnual = False
        Me.CtrL_GeneralAgrupaciones1.Location = New System.Drawing.Point(0, 0)
        Me.CtrL_GeneralAgrupaciones1.Name = "CtrL_GeneralAgrupaciones1"
        Me.CtrL_GeneralAgrupaciones1.Size = New System.Drawing.Size(505, 396)
        Me.CtrL_GeneralAgrupaciones1.TabIndex = 0
        '
        'ImportGrid2Control1
        '
        Me.ImportGrid2Control1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportGrid2Control1.Location = New System.Drawing.Point(0, 0)
        Me.ImportGrid2Control1.MainView = Me.ImportGrid1View
        Me.ImportGrid2Control1.MenuManager = Me.RibbonControl
        Me.ImportGrid2Control1.Name = "ImportGrid2Control1"
        Me.ImportGrid2Control1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.AgrupacionRepositoryItemLookUpEdit, Me.RPTRepositoryItemLookUpEdit, Me.IsCancelledRepositoryItemCheckEdit, Me.RepositoryItemMemoEdit1, Me.IsValidRepositoryItemCheckEdit, Me.PolizaGeneradaRepositoryItemCheckEdit})
        Me.ImportGrid2Control1.Size = New System.Drawing.Size(612, 396)
        Me.ImportGrid2Control1.TabIndex = 15
        Me.ImportGrid2Control1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ImportGrid1View})
        '
        'ImportGrid1View
        '
        Me.ImportGrid1View.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IdGridColumn, Me.OrigenGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.FechaPagoGridColumn, Me.FechaEmisionGridColumn, Me.FechaTimbradoGridColumn, Me.RFCEmisorGridColumn, Me.RFCReceptorGridColumn, Me.TotalGridColumn, Me.AgrupacionGridColumn, Me.TipoComprobanteGridColumn, Me.RazonSocialEmisorGridColumn, Me.RazonSocialReceptorGridColumn, Me.UUIDGridColumn, Me.SubTotalGridColumn, Me.IvaGridColumn, Me.MonedaGridColumn, Me.IsCancelledGridColumn, Me.MessageGridColumn, Me.IsValidGridColumn, Me.TipoNominaGridColumn, Me.PeriodicidadGridColumn, Me.PolizaGeneradaGridColumn, Me.ISHPorcentajeGridColumn, Me.ISHImporteGridColumn, Me.VersionGridColumn, Me.FormaDePagoGridColumn, Me.MetodoDePagoGridColumn, Me.MontoPagoGridColumn, Me.DescuentoGridColumn})
        Me.ImportGrid1View.CustomizationFormBounds = New System.Drawing.Rectangle(816, 516, 208, 168)
        Me.ImportGrid1View.GridControl = Me.ImportGrid2Control1
        Me.ImportGrid1View.GroupCount = 2
        Me.ImportGrid1View.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", Me.TotalGridColumn, "{0:C}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "Id", Me.IdGridColumn, "{0} Registros"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", Me.SubTotalGridColumn, "{0:C}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", Me.IvaGridColumn, "{0:C}")})
        Me.ImportGrid1View.Name = "ImportGrid1View"
        Me.ImportGrid1View.OptionsBehavior.Editable = False
        Me.ImportGrid1View.OptionsBehavior.ReadOnly = True
        Me.ImportGrid1View.OptionsView.ShowFooter = True
        Me.ImportGrid1View.PreviewFieldName = "Informacion"
        Me.ImportGrid1View.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.OrigenGridColumn, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.TipoComprobanteGridColumn, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'IdGridColumn
        '
        Me.IdGridColumn.Caption = "Id"
        Me.IdGridColumn.FieldName = "ID"
        Me.IdGridColumn.Name = "IdGridColumn"
        Me.IdGridColumn.OptionsColumn.ReadOnly = True
        Me.IdGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "ID", "{0} Registros")})
        Me.IdGridColumn.Visible = True
        Me.IdGridColumn.VisibleIndex = 0
        Me.IdGridColumn.Width = 82
        '
        'OrigenGridColumn
        '
        Me.OrigenGridColumn.Caption = "Origen"
        Me.OrigenGridColumn.FieldName = "Origen"
        Me.OrigenGridColumn.Name = "OrigenGridColumn"
        Me.OrigenGridColumn.OptionsColumn.ReadOnly = True
        Me.OrigenGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.OrigenGridColumn.Visible = True
        Me.OrigenGridColumn.VisibleIndex = 0
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.OptionsColumn.ReadOnly = True
        Me.SerieGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 1
        Me.SerieGridColumn.Width = 80
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.OptionsColumn.ReadOnly = True
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 2
        Me.FolioGridColumn.Width = 73
        '
        'FechaPagoGridColumn
        '
        Me.FechaPagoGridColumn.Caption = "Fecha Pago"
        Me.FechaPagoGridColumn.FieldName = "FechaPago"
        Me.FechaPagoGridColumn.Name = "FechaPagoGridColumn"
        '
        'FechaEmisionGridColumn
        '
        Me.FechaEmisionGridColumn.Caption = "Fecha Emisión"
        Me.FechaEmisionGridColumn.DisplayFormat.FormatString = "G"
        Me.FechaEmisionGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.FechaEmisionGridColumn.FieldName = "FechaFacturacion"
        Me.FechaEmisionGridColumn.Name = "FechaEmisionGridColumn"
        Me.FechaEmisionGridColumn.Visible = True
        Me.FechaEmisionGridColumn.VisibleIndex = 3
        Me.FechaEmisionGridColumn.Width = 74
        '
        'FechaTimbradoGridColumn
        '
        Me.FechaTimbradoGridColumn.Caption = "Fecha Timbrado"
        Me.FechaTimbradoGridColumn.DisplayFormat.FormatString = "G"
        Me.FechaTimbradoGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.FechaTimbradoGridColumn.FieldName = "FechaTimbrado"
        Me.FechaTimbradoGridColumn.Name = "FechaTimbradoGridColumn"
        Me.FechaTimbradoGridColumn.OptionsColumn.ReadOnly = True
        Me.FechaTimbradoGridColumn.Visible = True
        Me.FechaTimbradoGridColumn.VisibleIndex = 4
        Me.FechaTimbradoGridColumn.Width = 73
        '
        'RFCEmisorGridColumn
        '
        Me.RFCEmisorGridColumn.Caption = "RFC Emisor"
        Me.RFCEmisorGridColumn.FieldName = "RFCEmisor"
        Me.RFCEmisorGridColumn.Name = "RFCEmisorGridColumn"
        Me.RFCEmisorGridColumn.OptionsColumn.ReadOnly = True
        Me.RFCEmisorGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.RFCEmisorGridColumn.Visible = True
        Me.RFCEmisorGridColumn.VisibleIndex = 5
        Me.RFCEmisorGridColumn.Width = 73
        '
        'RFCReceptorGridColumn
        '
        Me.RFCReceptorGridColumn.Caption = "RFC Receptor"
        Me.RFCReceptorGridColumn.FieldName = "RFCReceptor"
        Me.RFCReceptorGridColumn.Name = "RFCReceptorGridColumn"
        Me.RFCReceptorGridColumn.OptionsColumn.ReadOnly = True
        Me.RFCReceptorGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.RFCReceptorGridColumn.Visible = True
        Me.RFCReceptorGridColumn.VisibleIndex = 7
        Me.RFCReceptorGridColumn.Width = 73
        '
        'TotalGridColumn
        '
        Me.TotalGridColumn.Caption = "Total"
        Me.TotalGridColumn.DisplayFormat.FormatString = "C"
        Me.TotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalGridColumn.FieldName = "Total"
        Me.TotalGridColumn.Name = "TotalGridColumn"
        Me.TotalGridColumn.OptionsColumn.ReadOnly = True
        Me.TotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C}")})
        Me.TotalGridColumn.Visible = True
        Me.TotalGridColumn.VisibleIndex = 10
        '
        'AgrupacionGridColumn
        '
        Me.AgrupacionGridColumn.Caption = "Agrupación"
        Me.AgrupacionGridColumn.ColumnEdit = Me.AgrupacionRepositoryItemLookUpEdit
        Me.AgrupacionGridColumn.FieldName = "AgrupacionId"
        Me.AgrupacionGridColumn.Name = "AgrupacionGridColumn"
        Me.AgrupacionGridColumn.OptionsColumn.AllowEdit = False
        Me.AgrupacionGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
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
        Me.TipoComprobanteGridColumn.Name = "TipoComprobanteGridColumn"
        Me.TipoComprobanteGridColumn.OptionsColumn.ReadOnly = True
        Me.TipoComprobanteGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.TipoComprobanteGridColumn.Visible = True
        Me.TipoComprobanteGridColumn.VisibleIndex = 0
        '
        'RazonSocialEmisorGridColumn
        '
        Me.RazonSocialEmisorGridColumn.Caption = "Razon Social Emisor"
        Me.RazonSocialEmisorGridColumn.FieldName = "RazonSocialEmisor"
        Me.RazonSocialEmisorGridColumn.Name = "RazonSocialEmisorGridColumn"
        Me.RazonSocialEmisorGridColumn.Visible = True
        Me.RazonSocialEmisorGridColumn.VisibleIndex = 6
        Me.RazonSocialEmisorGridColumn.Width = 71
        '
        'RazonSocialReceptorGridColumn
        '
        Me.RazonSocialReceptorGridColumn.Caption = "Razon Social Receptor"
        Me.RazonSocialReceptorGridColumn.FieldName = "RazonSocialReceptor"
        Me.RazonSocialReceptorGridColumn.Name = "RazonSocialReceptorGridColumn"
        Me.RazonSocialReceptorGridColumn.OptionsColumn.AllowEdit = False
        Me.RazonSocialReceptorGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.RazonSocialReceptorGridColumn.Visible = True
        Me.RazonSocialReceptorGridColumn.VisibleIndex = 8
        Me.RazonSocialReceptorGridColumn.Width = 73
        '
        'UUIDGridColumn
        '
        Me.UUIDGridColumn.Caption = "UUID"
        Me.UUIDGridColumn.FieldName = "uuid"
        Me.UUIDGridColumn.Name = "UUIDGridColumn"
        Me.UUIDGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.UUIDGridColumn.Visible = True
        Me.UUIDGridColumn.VisibleIndex = 9
        Me.UUIDGridColumn.Width = 73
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
        Me.IvaGridColumn.DisplayFormat.FormatString = "C"
        Me.IvaGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.IvaGridColumn.FieldName = "Iva"
        Me.IvaGridColumn.Name = "IvaGridColumn"
        Me.IvaGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", "{0:C}")})
        '
        'MonedaGridColumn
        '
        Me.MonedaGridColumn.Caption = "Moneda"
        Me.MonedaGridColumn.FieldName = "Moneda"
        Me.MonedaGridColumn.Name = "MonedaGridColumn"
        Me.MonedaGridColumn.OptionsColumn.AllowEdit = False
        Me.MonedaGridColumn.OptionsColumn.ReadOnly = True
        Me.MonedaGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        '
        'IsCancelledGridColumn
        '
        Me.IsCancelledGridColumn.Caption = "Cancelada"
        Me.IsCancelledGridColumn.ColumnEdit = Me.IsCancelledRepositoryItemCheckEdit
        Me.IsCancelledGridColumn.FieldName = "Cancelado"
        Me.IsCancelledGridColumn.Name = "IsCancelledGridColumn"
        '
        'IsCancelledRepositoryItemCheckEdit
        '
        Me.IsCancelledRepositoryItemCheckEdit.AutoHeight = False
        Me.IsCancelledRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.IsCancelledRepositoryItemCheckEdit.ImageOptions.ImageChecked = My.Resources.Resources.Symbol_Delete_12x12
        Me.IsCancelledRepositoryItemCheckEdit.Name = "IsCancelledRepositoryItemCheckEdit"
        '
        'MessageGridColumn
        '
        Me.MessageGridColumn.Caption = "Información"
        Me.MessageGridColumn.ColumnEdit = Me.RepositoryItemMemoEdit1
        Me.MessageGridColumn.FieldName = "Informacion"
        Me.MessageGridColumn.Name = "MessageGridColumn"
        Me.MessageGridColumn.OptionsColumn.AllowEdit = False
        Me.MessageGridColumn.OptionsColumn.ReadOnly = True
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
        Me.IsValidGridColumn.Name = "IsValidGridColumn"
        Me.IsValidGridColumn.OptionsColumn.AllowEdit = False
        Me.IsValidGridColumn.OptionsColumn.ReadOnly = True
        Me.IsValidGridColumn.Visible = True
        Me.IsValidGridColumn.VisibleIndex = 11
        Me.IsValidGridColumn.Width = 74
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.IsValidRepositoryItemCheckEdit.ImageOptions.ImageChecked = My.Resources.Resources.Symbol_Check
        Me.IsValidRepositoryItemCheckEdit.ImageOptions.ImageUnchecked = My.Resources.Resources.Warning
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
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
        Me.PolizaGeneradaGridColumn.ColumnEdit = Me.PolizaGeneradaRepositoryItemCheckEdit
        Me.PolizaGeneradaGridColumn.FieldName = "PolizaGenerada"
        Me.PolizaGeneradaGridColumn.Name = "PolizaGeneradaGridColumn"
        Me.PolizaGeneradaGridColumn.OptionsColumn.AllowEdit = False
        Me.PolizaGeneradaGridColumn.OptionsColumn.AllowFocus = False
        Me.PolizaGeneradaGridColumn.OptionsColumn.ReadOnly = True
        '
        'PolizaGeneradaRepositoryItemCheckEdit
        '
        Me.PolizaGeneradaRepositoryItemCheckEdit.AutoHeight = False
        Me.PolizaGeneradaRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.PolizaGeneradaRepositoryItemCheckEdit.ImageOptions.ImageChecked = My.Resources.Resources.Symbol_Check
        Me.PolizaGeneradaRepositoryItemCheckEdit.Name = "PolizaGeneradaRepositoryItemCheckEdit"
        '
        'ISHPorcentajeGridColumn
        '
        Me.ISHPorcentajeGridColumn.Caption = "Porcentaje ISH"
        Me.ISHPorcentajeGridColumn.FieldName = "ISHPorcentaje"
        Me.ISHPorcentajeGridColumn.Name = "ISHPorcentajeGridColumn"
        Me.ISHPorcentajeGridColumn.OptionsColumn.ReadOnly = True
        '
        'ISHImporteGridColumn
        '
        Me.ISHImporteGridColumn.Caption = "Importe ISH"
        Me.ISHImporteGridColumn.DisplayFormat.FormatString = "C"
        Me.ISHImporteGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.ISHImporteGridColumn.FieldName = "ISHImporte"
        Me.ISHImporteGridColumn.Name = "ISHImporteGridColumn"
        Me.ISHImporteGridColumn.OptionsColumn.ReadOnly = True
        Me.ISHImporteGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ISHImporte", "{0:C}")})
        '
        'VersionGridColumn
        '
        Me.VersionGridColumn.Caption = "Versión"
        Me.VersionGridColumn.FieldName = "VersionCFDI"
        Me.VersionGridColumn.Name = "VersionGridColumn"
        Me.VersionGridColumn.OptionsColumn.ReadOnly = True
        Me.VersionGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.VersionGridColumn.Visible = True
        Me.VersionGridColumn.VisibleIndex = 12
        Me.VersionGridColumn.Width = 74
        '
        'FormaDePagoGridColumn
        '
        Me.FormaDePagoGridColumn.Caption = "Forma de Pago"
        Me.FormaDePagoGridColumn.FieldName = "FormaDePago"
        Me.FormaDePagoGridColumn.Name = "FormaDePagoGridColumn"
        Me.FormaDePagoGridColumn.OptionsColumn.ReadOnly = True
        Me.FormaDePagoGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.FormaDePagoGridColumn.Visible = True
        Me.FormaDePagoGridColumn.VisibleIndex = 13
        Me.FormaDePagoGridColumn.Width = 40
        '
        'MetodoDePagoGridColumn
        '
        Me.MetodoDePagoGridColumn.Caption = "Método De Pago"
        Me.MetodoDePagoGridColumn.FieldName = "MetodoDePago"
        Me.MetodoDePagoGridColumn.Name = "MetodoDePagoGridColumn"
        Me.MetodoDePagoGridColumn.OptionsColumn.ReadOnly = True
        Me.MetodoDePagoGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.[Like]
        Me.MetodoDePagoGridColumn.Visible = True
        Me.MetodoDePagoGridColumn.VisibleIndex = 14
        '
        'MontoPagoGridColumn
        '
        Me.MontoPagoGridColumn.Caption = "Monto Pago"
        Me.MontoPagoGridColumn.DisplayFormat.FormatString = "C"
        Me.MontoPagoGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.MontoPagoGridColumn.FieldName = "MontoPago"
        Me.MontoPagoGridColumn.Name = "MontoPagoGridColumn"
        Me.MontoPagoGridColumn.OptionsColumn.AllowEdit = False
        Me.MontoPagoGridColumn.OptionsColumn.ReadOnly = True
        Me.MontoPagoGridColumn.Visible = True
        Me.MontoPagoGridColumn.VisibleIndex = 15
        '
        'DescuentoGridColumn
        '
        Me.DescuentoGridColumn.Caption = "Descuento"
        Me.DescuentoGridColumn.FieldName = "Descuento"
        Me.DescuentoGridColumn.Name = "DescuentoGridColumn"
        Me.DescuentoGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Descuento", "{0:C}")})
        Me.DescuentoGridColumn.Visible = True
        Me.DescuentoGridColumn.VisibleIndex = 16
        '
        'RPTRepositoryItemLookUpEdit
        '
        Me.RPTRepositoryItemLookUpEdit.Name = "RPTRepositoryItemLookUpEdit"
        '
        'AnioSpinEdit
        '
        Me.AnioSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.AnioSpinEdit.Location = New System.Drawing.Point(44, 7)
        Me.AnioSpinEdit.MenuManager = Me.RibbonControl
        Me.AnioSpinEdit.Name = "AnioSpinEdit"
        Me.AnioSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.AnioSpinEdit.Properties.DisplayFormat.FormatString = "{0:F0}"
        Me.AnioSpinEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AnioSpinEdit.Properties.IsFloatValue = False
        Me.AnioSpinEdit.Properties.Mask.EditMask = "F00"
        Me.AnioSpinEdit.Size = New System.Drawing.Size(100, 20)
        Me.AnioSpinEdit.TabIndex = 7
        '
        'SearchSimpleButton
        '
        Me.SearchSimpleButton.Location = New System.Drawing.Point(321, 6)
        Me.SearchSimpleButton.Name = "SearchSimpleButton"
        Me.SearchSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.SearchSimpleButton.TabIndex = 9
        Me.SearchSimpleButton.Text = "Buscar"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(23, 13)
        Me.LabelControl1.TabIndex = 10
        Me.LabelControl1.Text = "Año:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(166, 10)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(23, 13)
        Me.LabelControl2.TabIndex = 11
        Me.LabelControl2.Text = "Mes:"
        '
        'MonthComboBoxEdit
        '
        Me.MonthComboBoxEdit.Location = New System.Drawing.Point(195, 7)
        Me.MonthComboBoxEdit.MenuManager = Me.RibbonControl
        Me.MonthComboBoxEdit.Name = "MonthComboBoxEdit"
        Me.MonthComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MonthComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MonthComboBoxEdit.Size = New System.Drawing.Size(100, 20)
        Me.MonthComboBoxEdit.TabIndex = 12
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Save.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Excel.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "Search.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "1412369181_document_xml.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "1412369188_document_pdf.png")
        Me.LargeImageCollection.Images.SetKeyName(6, "1412369216_document-add.png")
        Me.LargeImageCollection.Images.SetKeyName(7, "1412369222_document3-delete.png")
        Me.LargeImageCollection.Images.SetKeyName(8, "Group-icon.png")
        Me.LargeImageCollection.Images.SetKeyName(9, "FILE.png")
        Me.LargeImageCollection.Images.SetKeyName(10, "1415773059_file-manager.png")
        Me.LargeImageCollection.Images.SetKeyName(11, "EXCEL.png")
        Me.LargeImageCollection.Images.SetKeyName(12, "FILE.png")
        Me.LargeImageCollection.Images.SetKeyName(13, "PDF.png")
        Me.LargeImageCollection.Images.SetKeyName(14, "POWERPOINT.png")
        Me.LargeImageCollection.Images.SetKeyName(15, "RAR.png")
        Me.LargeImageCollection.Images.SetKeyName(16, "TXT.png")
        Me.LargeImageCollection.Images.SetKeyName(17, "WORD.png")
        Me.LargeImageCollection.Images.SetKeyName(18, "ZIP.png")
        Me.LargeImageCollection.Images.SetKeyName(19, "arrow-29261_640.png")
        Me.LargeImageCollection.Images.SetKeyName(20, "button-29139_640.png")
        Me.LargeImageCollection.Images.SetKeyName(21, "1416211225_reports.png")
        Me.LargeImageCollection.Images.SetKeyName(22, "1416214565_Period_end.png")
        Me.LargeImageCollection.Images.SetKeyName(23, "Report.png")
        Me.LargeImageCollection.Images.SetKeyName(24, "Filter.png")
        Me.LargeImageCollection.Images.SetKeyName(25, "software-download.png")
        Me.LargeImageCollection.Images.SetKeyName(26, "1417242124_Messages-2-48.png")
        Me.LargeImageCollection.Images.SetKeyName(27, "1417242753_11-128.png")
        Me.LargeImageCollection.Images.SetKeyName(28, "1417244457_Cancel__Red.png")
        Me.LargeImageCollection.Images.SetKeyName(29, "Bulb Off.png")
        Me.LargeImageCollection.Images.SetKeyName(30, "agilecrm-invoices.png")
        Me.LargeImageCollection.Images.SetKeyName(31, "CFDI.png")
        Me.LargeImageCollection.Images.SetKeyName(32, "desacumula.jpg")
        Me.LargeImageCollection.Images.SetKeyName(33, "Trabajadores.png")
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ExpandBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ColapsBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.FiltrarBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.SearchBarButtonItem, True)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ExportExcelBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Opciones Grid"
        '
        'RibbonPageCategory1
        '
        Me.RibbonPageCategory1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.RibbonPageCategory1.Appearance.Options.UseBackColor = True
        Me.RibbonPageCategory1.Name = "RibbonPageCategory1"
        Me.RibbonPageCategory1.Text = "Comprobantes importados a Zalrevik"
        '
        'OrigenLabelControl
        '
        Me.OrigenLabelControl.Location = New System.Drawing.Point(474, 10)
        Me.OrigenLabelControl.Name = "OrigenLabelControl"
        Me.OrigenLabelControl.Size = New System.Drawing.Size(0, 13)
        Me.OrigenLabelControl.TabIndex = 13
        '
        'CfdiImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1127, 613)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC100013.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xGDC100013"
        Me.Text = "Comprobantes Importados"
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
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
