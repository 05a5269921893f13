Partial Class ComprobanteImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComprobanteImportForm))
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

        RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        ImportXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        DirectoryBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        ReporteBitacoraBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        SplashScreenManager2 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WinForms.GeneralWaitForm), True, True)
        LargeImageCollection = New DevExpress.Utils.ImageCollection(components)
        LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        ProdTrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        ProdProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        ProductoCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        TrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        ProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        ClienteCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        LayoutControl5 = New DevExpress.XtraLayout.LayoutControl()
        LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        LayoutControl4 = New DevExpress.XtraLayout.LayoutControl()
        LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        ValidatedFilesGridControl = New DevExpress.XtraGrid.GridControl()
        ValidateFiles1GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        FileNameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        GridColumnIsValid = New DevExpress.XtraGrid.Columns.GridColumn()
        IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        GridColumnResult = New DevExpress.XtraGrid.Columns.GridColumn()
        ResultMessageRepositoryItemMemoEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        InvoiceDateGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        EmisorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        ReceptorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        TotalAmountGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        SubTotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        NumEmpleadoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        IvaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        RetencionesGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        RepositoryItemHyperLinkEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        CFDStructRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        OriginalStringRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        CertificateRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        FoliosRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        DigitalSealRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        BasicContentRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        ImportedRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        EmpresaLabelControl = New DevExpress.XtraEditors.LabelControl()
        SucursalLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        ChkEValidaEstatusSAT = New DevExpress.XtraEditors.CheckEdit()
        ImportProcesedPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        ImportXmlPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        ImportErrorPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        ImportXMLRecibidasEdit = New DevExpress.XtraEditors.ButtonEdit()
        FiniTextEdit = New DevExpress.XtraEditors.DateEdit()
        ImportXMLRecibosEdit = New DevExpress.XtraEditors.ButtonEdit()
        FfinTextEdit = New DevExpress.XtraEditors.DateEdit()
        LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        EmpresasLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        FolderBrowserDialog1 = New FolderBrowserDialog()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl1.SuspendLayout()
        CType(GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupControl1.SuspendLayout()
        CType(ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        SplitContainerControl1.SuspendLayout()
        CType(LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl3.SuspendLayout()
        CType(GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupControl3.SuspendLayout()
        CType(LayoutControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupControl2.SuspendLayout()
        CType(LayoutControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl4.SuspendLayout()
        CType(LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl2.SuspendLayout()
        CType(ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ValidateFiles1GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ImportProcesedPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ImportXmlPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ImportErrorPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ImportXMLRecibidasEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(FiniTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(FiniTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ImportXMLRecibosEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(EmpresasLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()

        ' RibbonControl
        ' 
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ImportXMLBarButtonItem, Me.SearchBarButtonItem, Me.PreviewBarButtonItem, Me.ExcelBarButtonItem, Me.DirectoryBarButtonItem, Me.ReporteBitacoraBarButtonItem})
        Me.RibbonControl.LargeImages = LargeImageCollection
        Me.RibbonControl.MaxItemId = 15
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(780, 130)
        ' 
        ' RibbonControl.Toolbar
        ' 
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        ' 
        ' ClientPanel
        ' 
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 557)
        ' 
        ' GeneralSmallImageCollection
        ' 
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        ' 
        ' RibbonPage1
        ' 
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup3})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Importación de comprobantes"
        ' 
        ' RibbonPageGroup2
        ' 
        Me.RibbonPageGroup2.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ImportXMLBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.DirectoryBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Herramientas"
        ' 
        ' SearchBarButtonItem
        ' 
        Me.SearchBarButtonItem.Caption = "Importar"
        Me.SearchBarButtonItem.Id = 10
        Me.SearchBarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        ' 
        ' ImportXMLBarButtonItem
        ' 
        Me.ImportXMLBarButtonItem.Caption = "Buscar XML"
        Me.ImportXMLBarButtonItem.Id = 8
        Me.ImportXMLBarButtonItem.ImageOptions.LargeImageIndex = 3
        Me.ImportXMLBarButtonItem.Name = "ImportXMLBarButtonItem"
        ' 
        ' DirectoryBarButtonItem
        ' 
        Me.DirectoryBarButtonItem.Caption = "Buscar Directorio"
        Me.DirectoryBarButtonItem.Id = 13
        Me.DirectoryBarButtonItem.ImageOptions.LargeImageIndex = 6
        Me.DirectoryBarButtonItem.Name = "DirectoryBarButtonItem"
        ' 
        ' RibbonPageGroup3
        ' 
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ReporteBitacoraBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ExcelBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Herramientas"
        ' 
        ' ReporteBitacoraBarButtonItem
        ' 
        Me.ReporteBitacoraBarButtonItem.Caption = "Bitacora de Importación"
        Me.ReporteBitacoraBarButtonItem.Id = 14
        Me.ReporteBitacoraBarButtonItem.ImageOptions.LargeImageIndex = 8
        Me.ReporteBitacoraBarButtonItem.Name = "ReporteBitacoraBarButtonItem"
        ' 
        ' PreviewBarButtonItem
        ' 
        Me.PreviewBarButtonItem.Caption = "VistaPrevia"
        Me.PreviewBarButtonItem.Id = 11
        Me.PreviewBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        ' 
        ' ExcelBarButtonItem
        ' 
        Me.ExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExcelBarButtonItem.Id = 12
        Me.ExcelBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.ExcelBarButtonItem.Name = "ExcelBarButtonItem"
        ' 
        ' LargeImageCollection
        ' 
        LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        LargeImageCollection.Images.SetKeyName(0, "Excel.png")
        LargeImageCollection.Images.SetKeyName(1, "Printer.png")
        LargeImageCollection.Images.SetKeyName(2, "Search.png")
        LargeImageCollection.Images.SetKeyName(3, "1412369181_document_xml.png")
        LargeImageCollection.Images.SetKeyName(4, "1412628586_Windows_Media_Player_9.png")
        LargeImageCollection.Images.SetKeyName(5, "Folder.png")
        LargeImageCollection.Images.SetKeyName(7, "Navigation Next.png")
        LargeImageCollection.Images.SetKeyName(8, "Report Check.png")
        ' 
        ' LayoutControl1
        ' 
        LayoutControl1.Controls.Add(GroupControl1)
        LayoutControl1.Controls.Add(SplitContainerControl1)
        LayoutControl1.Controls.Add(EmpresaLabelControl)
        LayoutControl1.Controls.Add(SucursalLookUpEdit)
        LayoutControl1.Controls.Add(ChkEValidaEstatusSAT)
        LayoutControl1.Controls.Add(ImportProcesedPathButtonEdit)
        LayoutControl1.Controls.Add(ImportXmlPathButtonEdit)
        LayoutControl1.Controls.Add(ImportErrorPathButtonEdit)
        LayoutControl1.Controls.Add(ImportXMLRecibidasEdit)
        LayoutControl1.Controls.Add(FiniTextEdit)
        LayoutControl1.Controls.Add(ImportXMLRecibosEdit)
        LayoutControl1.Controls.Add(FfinTextEdit)
        LayoutControl1.Dock = DockStyle.Fill
        LayoutControl1.Location = New Point(0, 0)
        LayoutControl1.Name = "LayoutControl1"
        LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New Rectangle(365, 290, 471, 350)
        LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        LayoutControl1.Root = LayoutControlGroup1
        LayoutControl1.Size = New Size(780, 557)
        LayoutControl1.TabIndex = 0
        LayoutControl1.Text = "LayoutControl1"
        ' 
        ' GroupControl1
        ' 
        GroupControl1.Controls.Add(ProdTrabajadorCheckEdit)
        GroupControl1.Controls.Add(ProdProveedorCheckEdit)
        GroupControl1.Controls.Add(ProductoCheckEdit)
        GroupControl1.Controls.Add(TrabajadorCheckEdit)
        GroupControl1.Controls.Add(ProveedorCheckEdit)
        GroupControl1.Controls.Add(ClienteCheckEdit)
        GroupControl1.Location = New Point(12, 194)
        GroupControl1.Name = "GroupControl1"
        GroupControl1.Size = New Size(756, 53)
        GroupControl1.TabIndex = 21
        GroupControl1.Text = "Importación Automática de:"
        ' 
        ' ProdTrabajadorCheckEdit
        ' 
        ProdTrabajadorCheckEdit.Anchor = AnchorStyles.Top
        ProdTrabajadorCheckEdit.Location = New Point(608, 22)
        ProdTrabajadorCheckEdit.MenuManager = RibbonControl
        ProdTrabajadorCheckEdit.Name = "ProdTrabajadorCheckEdit"
        ProdTrabajadorCheckEdit.Properties.Caption = "Productos Trabajador"
        ProdTrabajadorCheckEdit.Size = New Size(131, 19)
        ProdTrabajadorCheckEdit.TabIndex = 17
        ' 
        ' ProdProveedorCheckEdit
        ' 
        ProdProveedorCheckEdit.Anchor = AnchorStyles.Top
        ProdProveedorCheckEdit.Location = New Point(456, 22)
        ProdProveedorCheckEdit.MenuManager = RibbonControl
        ProdProveedorCheckEdit.Name = "ProdProveedorCheckEdit"
        ProdProveedorCheckEdit.Properties.Caption = "Productos Proveedor"
        ProdProveedorCheckEdit.Size = New Size(129, 19)
        ProdProveedorCheckEdit.TabIndex = 16
        ' 
        ' ProductoCheckEdit
        ' 
        ProductoCheckEdit.Anchor = AnchorStyles.Top
        ProductoCheckEdit.Location = New Point(349, 22)
        ProductoCheckEdit.MenuManager = RibbonControl
        ProductoCheckEdit.Name = "ProductoCheckEdit"
        ProductoCheckEdit.Properties.Caption = "Productos"
        ProductoCheckEdit.Size = New Size(75, 19)
        ProductoCheckEdit.TabIndex = 15
        ' 
        ' TrabajadorCheckEdit
        ' 
        TrabajadorCheckEdit.Anchor = AnchorStyles.Top
        TrabajadorCheckEdit.Location = New Point(238, 22)
        TrabajadorCheckEdit.MenuManager = RibbonControl
        TrabajadorCheckEdit.Name = "TrabajadorCheckEdit"
        TrabajadorCheckEdit.Properties.Caption = "Trabajadores"
        TrabajadorCheckEdit.Size = New Size(91, 19)
        TrabajadorCheckEdit.TabIndex = 14
        ' 
        ' ProveedorCheckEdit
        ' 
        ProveedorCheckEdit.Anchor = AnchorStyles.Top
        ProveedorCheckEdit.Location = New Point(117, 22)
        ProveedorCheckEdit.MenuManager = RibbonControl
        ProveedorCheckEdit.Name = "ProveedorCheckEdit"
        ProveedorCheckEdit.Properties.Caption = "Proveedores"
        ProveedorCheckEdit.Size = New Size(89, 19)
        ProveedorCheckEdit.TabIndex = 13
        ' 
        ' ClienteCheckEdit
        ' 
        ClienteCheckEdit.Anchor = AnchorStyles.Top
        ClienteCheckEdit.Location = New Point(17, 22)
        ClienteCheckEdit.MenuManager = RibbonControl
        ClienteCheckEdit.Name = "ClienteCheckEdit"
        ClienteCheckEdit.Properties.Caption = "Clientes"
        ClienteCheckEdit.Size = New Size(75, 19)
        ClienteCheckEdit.TabIndex = 12
        ' 
        ' SplitContainerControl1
        ' 
        SplitContainerControl1.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel1
        SplitContainerControl1.Horizontal = False
        SplitContainerControl1.Location = New Point(12, 251)
        SplitContainerControl1.Name = "SplitContainerControl1"
        ' 
        ' SplitContainerControl1.Panel1
        ' 
        SplitContainerControl1.Panel1.Controls.Add(LayoutControl3)
        SplitContainerControl1.Panel1.Text = "Panel1"
        ' 
        ' SplitContainerControl1.Panel2
        ' 
        SplitContainerControl1.Panel2.Controls.Add(LayoutControl2)
        SplitContainerControl1.Panel2.Text = "Panel2"
        SplitContainerControl1.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        SplitContainerControl1.Size = New Size(756, 294)
        SplitContainerControl1.SplitterPosition = 114
        SplitContainerControl1.TabIndex = 26
        SplitContainerControl1.Text = "SplitContainerControl1"
        ' 
        ' LayoutControl3
        ' 
        LayoutControl3.Controls.Add(GroupControl3)
        LayoutControl3.Controls.Add(GroupControl2)
        LayoutControl3.Dock = DockStyle.Fill
        LayoutControl3.Location = New Point(0, 0)
        LayoutControl3.Name = "LayoutControl3"
        LayoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New Rectangle(295, 239, 650, 400)
        LayoutControl3.OptionsView.UseDefaultDragAndDropRendering = False
        LayoutControl3.Root = LayoutControlGroup3
        LayoutControl3.Size = New Size(0, 0)
        LayoutControl3.TabIndex = 0
        LayoutControl3.Text = "LayoutControl3"
        ' 
        ' GroupControl3
        ' 
        GroupControl3.Controls.Add(LayoutControl5)
        GroupControl3.Location = New Point(100, 7)
        GroupControl3.Name = "GroupControl3"
        GroupControl3.Size = New Size(24, 120)
        GroupControl3.TabIndex = 5
        GroupControl3.Text = "Importados"
        ' 
        ' LayoutControl5
        ' 
        LayoutControl5.Dock = DockStyle.Fill
        LayoutControl5.Location = New Point(2, 20)
        LayoutControl5.Name = "LayoutControl5"
        LayoutControl5.OptionsView.UseDefaultDragAndDropRendering = False
        LayoutControl5.Root = LayoutControlGroup5
        LayoutControl5.Size = New Size(20, 98)
        LayoutControl5.TabIndex = 0
        LayoutControl5.Text = "LayoutControl5"
        ' 
        ' LayoutControlGroup5
        ' 
        LayoutControlGroup5.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        LayoutControlGroup5.GroupBordersVisible = False
        LayoutControlGroup5.Name = "LayoutControlGroup5"
        LayoutControlGroup5.Size = New Size(20, 98)
        LayoutControlGroup5.TextVisible = False
        ' 
        ' GroupControl2
        ' 
        GroupControl2.Controls.Add(LayoutControl4)
        GroupControl2.Location = New Point(2, 7)
        GroupControl2.Name = "GroupControl2"
        GroupControl2.Size = New Size(94, 120)
        GroupControl2.TabIndex = 4
        GroupControl2.Text = "Encontrados"
        ' 
        ' LayoutControl4
        ' 
        LayoutControl4.Controls.Add(LabelControl4)
        LayoutControl4.Controls.Add(LabelControl3)
        LayoutControl4.Controls.Add(LabelControl2)
        LayoutControl4.Controls.Add(LabelControl1)
        LayoutControl4.Dock = DockStyle.Fill
        LayoutControl4.Location = New Point(2, 20)
        LayoutControl4.Name = "LayoutControl4"
        LayoutControl4.OptionsView.UseDefaultDragAndDropRendering = False
        LayoutControl4.Root = LayoutControlGroup4
        LayoutControl4.Size = New Size(90, 98)
        LayoutControl4.TabIndex = 0
        LayoutControl4.Text = "LayoutControl4"
        ' 
        ' LabelControl4
        ' 
        LabelControl4.Location = New Point(12, 63)
        LabelControl4.Name = "LabelControl4"
        LabelControl4.Size = New Size(66, 13)
        LabelControl4.StyleController = LayoutControl4
        LabelControl4.TabIndex = 7
        LabelControl4.Text = "LabelControl4"
        ' 
        ' LabelControl3
        ' 
        LabelControl3.Location = New Point(12, 46)
        LabelControl3.Name = "LabelControl3"
        LabelControl3.Size = New Size(66, 13)
        LabelControl3.StyleController = LayoutControl4
        LabelControl3.TabIndex = 6
        LabelControl3.Text = "LabelControl3"
        ' 
        ' LabelControl2
        ' 
        LabelControl2.Location = New Point(12, 29)
        LabelControl2.Name = "LabelControl2"
        LabelControl2.Size = New Size(66, 13)
        LabelControl2.StyleController = LayoutControl4
        LabelControl2.TabIndex = 5
        LabelControl2.Text = "LabelControl2"
        ' 
        ' LabelControl1
        ' 
        LabelControl1.Location = New Point(12, 12)
        LabelControl1.Name = "LabelControl1"
        LabelControl1.Size = New Size(66, 13)
        LabelControl1.StyleController = LayoutControl4
        LabelControl1.TabIndex = 4
        LabelControl1.Text = "LabelControl1"
        ' 
        ' LayoutControlGroup4
        ' 
        LayoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        LayoutControlGroup4.GroupBordersVisible = False
        LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {LayoutControlItem15, EmptySpaceItem3, LayoutControlItem16, LayoutControlItem17, LayoutControlItem18})
        LayoutControlGroup4.Name = "LayoutControlGroup4"
        LayoutControlGroup4.Size = New Size(90, 98)
        LayoutControlGroup4.TextVisible = False
        ' 
        ' LayoutControlItem15
        ' 
        LayoutControlItem15.Control = LabelControl1
        LayoutControlItem15.Location = New Point(0, 0)
        LayoutControlItem15.Name = "LayoutControlItem15"
        LayoutControlItem15.Size = New Size(70, 17)
        LayoutControlItem15.TextSize = New Size(0, 0)
        LayoutControlItem15.TextVisible = False
        ' 
        ' EmptySpaceItem3
        ' 
        EmptySpaceItem3.AllowHotTrack = False
        EmptySpaceItem3.Location = New Point(0, 68)
        EmptySpaceItem3.Name = "EmptySpaceItem3"
        EmptySpaceItem3.Size = New Size(70, 10)
        EmptySpaceItem3.TextSize = New Size(0, 0)
        ' 
        ' LayoutControlItem16
        ' 
        LayoutControlItem16.Control = LabelControl2
        LayoutControlItem16.Location = New Point(0, 17)
        LayoutControlItem16.Name = "LayoutControlItem16"
        LayoutControlItem16.Size = New Size(70, 17)
        LayoutControlItem16.TextSize = New Size(0, 0)
        LayoutControlItem16.TextVisible = False
        ' 
        ' LayoutControlItem17
        ' 
        LayoutControlItem17.Control = LabelControl3
        LayoutControlItem17.Location = New Point(0, 34)
        LayoutControlItem17.Name = "LayoutControlItem17"
        LayoutControlItem17.Size = New Size(70, 17)
        LayoutControlItem17.TextSize = New Size(0, 0)
        LayoutControlItem17.TextVisible = False
        ' 
        ' LayoutControlItem18
        ' 
        LayoutControlItem18.Control = LabelControl4
        LayoutControlItem18.Location = New Point(0, 51)
        LayoutControlItem18.Name = "LayoutControlItem18"
        LayoutControlItem18.Size = New Size(70, 17)
        LayoutControlItem18.TextSize = New Size(0, 0)
        LayoutControlItem18.TextVisible = False
        ' 
        ' LayoutControlGroup3
        ' 
        LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        LayoutControlGroup3.GroupBordersVisible = False
        LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {LayoutControlItem13, LayoutControlItem14})
        LayoutControlGroup3.Name = "Root"
        LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 5, 5)
        LayoutControlGroup3.Size = New Size(126, 134)
        LayoutControlGroup3.TextVisible = False
        ' 
        ' LayoutControlItem13
        ' 
        LayoutControlItem13.Control = GroupControl2
        LayoutControlItem13.Location = New Point(0, 0)
        LayoutControlItem13.Name = "LayoutControlItem13"
        LayoutControlItem13.Size = New Size(98, 124)
        LayoutControlItem13.TextSize = New Size(0, 0)
        LayoutControlItem13.TextVisible = False
        ' 
        ' LayoutControlItem14
        ' 
        LayoutControlItem14.Control = GroupControl3
        LayoutControlItem14.Location = New Point(98, 0)
        LayoutControlItem14.Name = "LayoutControlItem14"
        LayoutControlItem14.Size = New Size(28, 124)
        LayoutControlItem14.TextSize = New Size(0, 0)
        LayoutControlItem14.TextVisible = False
        ' 
        ' LayoutControl2
        ' 
        LayoutControl2.Controls.Add(ValidatedFilesGridControl)
        LayoutControl2.Dock = DockStyle.Fill
        LayoutControl2.Location = New Point(0, 0)
        LayoutControl2.Name = "LayoutControl2"
        LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New Rectangle(610, 190, 650, 400)
        LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        LayoutControl2.Root = LayoutControlGroup2
        LayoutControl2.Size = New Size(756, 294)
        LayoutControl2.TabIndex = 14
        LayoutControl2.Text = "LayoutControl2"
        ' 
        ' ValidatedFilesGridControl
        ' 
        ValidatedFilesGridControl.AllowDrop = True
        ValidatedFilesGridControl.Location = New Point(2, 12)
        ValidatedFilesGridControl.MainView = ValidateFiles1GridView
        ValidatedFilesGridControl.Name = "ValidatedFilesGridControl"
        ValidatedFilesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {RepositoryItemHyperLinkEdit2, CFDStructRepositoryItemCheckEdit, OriginalStringRepositoryItemCheckEdit, CertificateRepositoryItemCheckEdit, FoliosRepositoryItemCheckEdit, DigitalSealRepositoryItemCheckEdit, BasicContentRepositoryItemCheckEdit, IsValidRepositoryItemCheckEdit, ImportedRepositoryItemCheckEdit, ResultMessageRepositoryItemMemoEdit, RepositoryItemTextEdit1})
        ValidatedFilesGridControl.Size = New Size(752, 280)
        ValidatedFilesGridControl.TabIndex = 13
        ValidatedFilesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {ValidateFiles1GridView})
        ' 
        ' ValidateFiles1GridView
        ' 
        ValidateFiles1GridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {FileNameGridColumn, GridColumnIsValid, GridColumnResult, InvoiceDateGridColumn, EmisorRFCGridColumn, ReceptorRFCGridColumn, SerieGridColumn, FolioGridColumn, TotalAmountGridColumn, SubTotalGridColumn, NumEmpleadoGridColumn, GridColumn1, IvaGridColumn, RetencionesGridColumn})
        ValidateFiles1GridView.GridControl = ValidatedFilesGridControl
        ValidateFiles1GridView.Name = "ValidateFiles1GridView"
        ValidateFiles1GridView.OptionsBehavior.Editable = False
        ValidateFiles1GridView.OptionsBehavior.ReadOnly = True
        ValidateFiles1GridView.OptionsView.ShowFooter = True
        ValidateFiles1GridView.OptionsView.ShowPreview = True
        ValidateFiles1GridView.PreviewFieldName = "ResultMessage"
        ' 
        ' FileNameGridColumn
        ' 
        FileNameGridColumn.Caption = "Archivo"
        FileNameGridColumn.FieldName = "FileName"
        FileNameGridColumn.Name = "FileNameGridColumn"
        FileNameGridColumn.OptionsColumn.ReadOnly = True
        FileNameGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FileName", "{0} Archivos")})
        FileNameGridColumn.Visible = True
        FileNameGridColumn.VisibleIndex = 0
        FileNameGridColumn.Width = 90
        ' 
        ' GridColumnIsValid
        ' 
        GridColumnIsValid.Caption = "Estatus"
        GridColumnIsValid.ColumnEdit = IsValidRepositoryItemCheckEdit
        GridColumnIsValid.FieldName = "IsValid"
        GridColumnIsValid.MaxWidth = 60
        GridColumnIsValid.MinWidth = 60
        GridColumnIsValid.Name = "GridColumnIsValid"
        GridColumnIsValid.OptionsColumn.ReadOnly = True
        GridColumnIsValid.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        GridColumnIsValid.Width = 60
        ' 
        ' IsValidRepositoryItemCheckEdit
        ' 
        IsValidRepositoryItemCheckEdit.AutoHeight = False
        IsValidRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
        IsValidRepositoryItemCheckEdit.DisplayValueChecked = "1"
        IsValidRepositoryItemCheckEdit.DisplayValueUnchecked = "0"
        IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        ' 
        ' GridColumnResult
        ' 
        GridColumnResult.Caption = "Mensaje"
        GridColumnResult.ColumnEdit = ResultMessageRepositoryItemMemoEdit
        GridColumnResult.FieldName = "ResultMessage"
        GridColumnResult.Name = "GridColumnResult"
        GridColumnResult.OptionsColumn.ReadOnly = True
        GridColumnResult.Visible = True
        GridColumnResult.VisibleIndex = 11
        GridColumnResult.Width = 110
        ' 
        ' ResultMessageRepositoryItemMemoEdit
        ' 
        ResultMessageRepositoryItemMemoEdit.Name = "ResultMessageRepositoryItemMemoEdit"
        ' 
        ' InvoiceDateGridColumn
        ' 
        InvoiceDateGridColumn.Caption = "Fecha de Pago"
        InvoiceDateGridColumn.FieldName = "FechaTimbrado"
        InvoiceDateGridColumn.Name = "InvoiceDateGridColumn"
        InvoiceDateGridColumn.OptionsColumn.ReadOnly = True
        InvoiceDateGridColumn.Visible = True
        InvoiceDateGridColumn.VisibleIndex = 2
        InvoiceDateGridColumn.Width = 68
        ' 
        ' EmisorRFCGridColumn
        ' 
        EmisorRFCGridColumn.Caption = "Emisor RFC"
        EmisorRFCGridColumn.FieldName = "RFCEmisor"
        EmisorRFCGridColumn.Name = "EmisorRFCGridColumn"
        EmisorRFCGridColumn.OptionsColumn.ReadOnly = True
        EmisorRFCGridColumn.Visible = True
        EmisorRFCGridColumn.VisibleIndex = 3
        EmisorRFCGridColumn.Width = 68
        ' 
        ' ReceptorRFCGridColumn
        ' 
        ReceptorRFCGridColumn.Caption = "Receptor RFC"
        ReceptorRFCGridColumn.FieldName = "RFCReceptor"
        ReceptorRFCGridColumn.Name = "ReceptorRFCGridColumn"
        ReceptorRFCGridColumn.OptionsColumn.ReadOnly = True
        ReceptorRFCGridColumn.Visible = True
        ReceptorRFCGridColumn.VisibleIndex = 4
        ReceptorRFCGridColumn.Width = 94
        ' 
        ' SerieGridColumn
        ' 
        SerieGridColumn.Caption = "Serie"
        SerieGridColumn.FieldName = "Serie"
        SerieGridColumn.Name = "SerieGridColumn"
        SerieGridColumn.OptionsColumn.ReadOnly = True
        SerieGridColumn.Visible = True
        SerieGridColumn.VisibleIndex = 5
        SerieGridColumn.Width = 63
        ' 
        ' FolioGridColumn
        ' 
        FolioGridColumn.Caption = "Folio"
        FolioGridColumn.FieldName = "Folio"
        FolioGridColumn.Name = "FolioGridColumn"
        FolioGridColumn.OptionsColumn.ReadOnly = True
        FolioGridColumn.Visible = True
        FolioGridColumn.VisibleIndex = 6
        FolioGridColumn.Width = 63
        ' 
        ' TotalAmountGridColumn
        ' 
        TotalAmountGridColumn.Caption = "Total"
        TotalAmountGridColumn.DisplayFormat.FormatString = "C"
        TotalAmountGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        TotalAmountGridColumn.FieldName = "Total"
        TotalAmountGridColumn.Name = "TotalAmountGridColumn"
        TotalAmountGridColumn.OptionsColumn.ReadOnly = True
        TotalAmountGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C}")})
        TotalAmountGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
        TotalAmountGridColumn.Visible = True
        TotalAmountGridColumn.VisibleIndex = 10
        TotalAmountGridColumn.Width = 63
        ' 
        ' SubTotalGridColumn
        ' 
        SubTotalGridColumn.Caption = "Subtotal"
        SubTotalGridColumn.DisplayFormat.FormatString = "C"
        SubTotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        SubTotalGridColumn.FieldName = "Subtotal"
        SubTotalGridColumn.Name = "SubTotalGridColumn"
        SubTotalGridColumn.OptionsColumn.ReadOnly = True
        SubTotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "{0:c2}")})
        SubTotalGridColumn.Visible = True
        SubTotalGridColumn.VisibleIndex = 9
        SubTotalGridColumn.Width = 63
        ' 
        ' NumEmpleadoGridColumn
        ' 
        NumEmpleadoGridColumn.Caption = "Origen"
        NumEmpleadoGridColumn.FieldName = "Origen"
        NumEmpleadoGridColumn.Name = "NumEmpleadoGridColumn"
        NumEmpleadoGridColumn.OptionsColumn.ReadOnly = True
        NumEmpleadoGridColumn.Visible = True
        NumEmpleadoGridColumn.VisibleIndex = 1
        NumEmpleadoGridColumn.Width = 68
        ' 
        ' GridColumn1
        ' 
        GridColumn1.Caption = "FullFileName"
        GridColumn1.FieldName = "FullFileName"
        GridColumn1.Name = "GridColumn1"
        ' 
        ' IvaGridColumn
        ' 
        IvaGridColumn.Caption = "IVA"
        IvaGridColumn.DisplayFormat.FormatString = "C"
        IvaGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        IvaGridColumn.FieldName = "Iva"
        IvaGridColumn.Name = "IvaGridColumn"
        IvaGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", "{0:c2}")})
        IvaGridColumn.Visible = True
        IvaGridColumn.VisibleIndex = 7
        ' 
        ' RetencionesGridColumn
        ' 
        RetencionesGridColumn.Caption = "Retencion"
        RetencionesGridColumn.FieldName = "Retencion"
        RetencionesGridColumn.Name = "RetencionesGridColumn"
        RetencionesGridColumn.Visible = True
        RetencionesGridColumn.VisibleIndex = 8
        ' 
        ' RepositoryItemHyperLinkEdit2
        ' 
        RepositoryItemHyperLinkEdit2.AutoHeight = False
        RepositoryItemHyperLinkEdit2.Name = "RepositoryItemHyperLinkEdit2"
        RepositoryItemHyperLinkEdit2.SingleClick = True
        ' 
        ' CFDStructRepositoryItemCheckEdit
        ' 
        CFDStructRepositoryItemCheckEdit.AutoHeight = False
        CFDStructRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        CFDStructRepositoryItemCheckEdit.Name = "CFDStructRepositoryItemCheckEdit"
        ' 
        ' OriginalStringRepositoryItemCheckEdit
        ' 
        OriginalStringRepositoryItemCheckEdit.AutoHeight = False
        OriginalStringRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        OriginalStringRepositoryItemCheckEdit.Name = "OriginalStringRepositoryItemCheckEdit"
        ' 
        ' CertificateRepositoryItemCheckEdit
        ' 
        CertificateRepositoryItemCheckEdit.AutoHeight = False
        CertificateRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        CertificateRepositoryItemCheckEdit.Name = "CertificateRepositoryItemCheckEdit"
        ' 
        ' FoliosRepositoryItemCheckEdit
        ' 
        FoliosRepositoryItemCheckEdit.AutoHeight = False
        FoliosRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        FoliosRepositoryItemCheckEdit.Name = "FoliosRepositoryItemCheckEdit"
        ' 
        ' DigitalSealRepositoryItemCheckEdit
        ' 
        DigitalSealRepositoryItemCheckEdit.AutoHeight = False
        DigitalSealRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        DigitalSealRepositoryItemCheckEdit.Name = "DigitalSealRepositoryItemCheckEdit"
        ' 
        ' BasicContentRepositoryItemCheckEdit
        ' 
        BasicContentRepositoryItemCheckEdit.AutoHeight = False
        BasicContentRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        BasicContentRepositoryItemCheckEdit.Name = "BasicContentRepositoryItemCheckEdit"
        ' 
        ' ImportedRepositoryItemCheckEdit
        ' 
        ImportedRepositoryItemCheckEdit.AutoHeight = False
        ImportedRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        ImportedRepositoryItemCheckEdit.Name = "ImportedRepositoryItemCheckEdit"
        ' 
        ' RepositoryItemTextEdit1
        ' 
        RepositoryItemTextEdit1.AutoHeight = False
        RepositoryItemTextEdit1.DisplayFormat.FormatString = "{0:c2}"
        RepositoryItemTextEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        ' 
        ' LayoutControlGroup2
        ' 
        LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        LayoutControlGroup2.GroupBordersVisible = False
        LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {LayoutControlItem1})
        LayoutControlGroup2.Name = "Root"
        LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 10, 0)
        LayoutControlGroup2.Size = New Size(756, 294)
        LayoutControlGroup2.TextVisible = False
        ' 
        ' LayoutControlItem1
        ' 
        LayoutControlItem1.Control = ValidatedFilesGridControl
        LayoutControlItem1.Location = New Point(0, 0)
        LayoutControlItem1.Name = "LayoutControlItem1"
        LayoutControlItem1.Size = New Size(756, 284)
        LayoutControlItem1.TextSize = New Size(0, 0)
        LayoutControlItem1.TextVisible = False
        ' 
        ' EmpresaLabelControl
        ' 
        EmpresaLabelControl.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        EmpresaLabelControl.Appearance.Options.UseFont = True
        EmpresaLabelControl.Location = New Point(12, 5)
        EmpresaLabelControl.Name = "EmpresaLabelControl"
        EmpresaLabelControl.Padding = New Padding(0, 0, 0, 5)
        EmpresaLabelControl.Size = New Size(756, 18)
        EmpresaLabelControl.StyleController = LayoutControl1
        EmpresaLabelControl.TabIndex = 25
        ' 
        ' SucursalLookUpEdit
        ' 
        SucursalLookUpEdit.Location = New Point(194, 51)
        SucursalLookUpEdit.MenuManager = RibbonControl
        SucursalLookUpEdit.Name = "SucursalLookUpEdit"
        SucursalLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        SucursalLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("IdProject", "Proyecto"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("RFC", "RFC"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("RazonSocial", "Razón Social")})
        SucursalLookUpEdit.Size = New Size(574, 20)
        SucursalLookUpEdit.StyleController = LayoutControl1
        SucursalLookUpEdit.TabIndex = 24
        ' 
        ' ChkEValidaEstatusSAT
        ' 
        ChkEValidaEstatusSAT.Location = New Point(12, 171)
        ChkEValidaEstatusSAT.MenuManager = RibbonControl
        ChkEValidaEstatusSAT.Name = "ChkEValidaEstatusSAT"
        ChkEValidaEstatusSAT.Properties.Caption = "Valida Estatus en SAT"
        ChkEValidaEstatusSAT.Size = New Size(186, 19)
        ChkEValidaEstatusSAT.StyleController = LayoutControl1
        ToolTipTitleItem1.Text = "Valida en SAT"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Indica si el estatus del comprobante que se importará debe tomar el estatus del comprobante en el SAT"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        ChkEValidaEstatusSAT.SuperTip = SuperToolTip1
        ChkEValidaEstatusSAT.TabIndex = 23
        ChkEValidaEstatusSAT.Visible = False
        ' 
        ' ImportProcesedPathButtonEdit
        ' 
        ImportProcesedPathButtonEdit.Location = New Point(194, 147)
        ImportProcesedPathButtonEdit.MenuManager = RibbonControl
        ImportProcesedPathButtonEdit.Name = "ImportProcesedPathButtonEdit"
        ImportProcesedPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        ImportProcesedPathButtonEdit.Size = New Size(194, 20)
        ImportProcesedPathButtonEdit.StyleController = LayoutControl1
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
        ImportProcesedPathButtonEdit.SuperTip = SuperToolTip2
        ImportProcesedPathButtonEdit.TabIndex = 15
        ' 
        ' ImportXmlPathButtonEdit
        ' 
        ImportXmlPathButtonEdit.Location = New Point(194, 75)
        ImportXmlPathButtonEdit.MenuManager = RibbonControl
        ImportXmlPathButtonEdit.Name = "ImportXmlPathButtonEdit"
        ImportXmlPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        ImportXmlPathButtonEdit.Size = New Size(574, 20)
        ImportXmlPathButtonEdit.StyleController = LayoutControl1
        ToolTipTitleItem5.Text = "Directorio de importación"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Directorio donde se leeran los xml que se desean importar."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "RalleNia"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        ImportXmlPathButtonEdit.SuperTip = SuperToolTip3
        ImportXmlPathButtonEdit.TabIndex = 14
        ' 
        ' ImportErrorPathButtonEdit
        ' 
        ImportErrorPathButtonEdit.Location = New Point(574, 147)
        ImportErrorPathButtonEdit.MenuManager = RibbonControl
        ImportErrorPathButtonEdit.Name = "ImportErrorPathButtonEdit"
        ImportErrorPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        ImportErrorPathButtonEdit.Size = New Size(194, 20)
        ImportErrorPathButtonEdit.StyleController = LayoutControl1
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
        ImportErrorPathButtonEdit.SuperTip = SuperToolTip4
        ImportErrorPathButtonEdit.TabIndex = 16
        ' 
        ' ImportXMLRecibidasEdit
        ' 
        ImportXMLRecibidasEdit.Location = New Point(194, 99)
        ImportXMLRecibidasEdit.MenuManager = RibbonControl
        ImportXMLRecibidasEdit.Name = "ImportXMLRecibidasEdit"
        ImportXMLRecibidasEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        ImportXMLRecibidasEdit.Size = New Size(574, 20)
        ImportXMLRecibidasEdit.StyleController = LayoutControl1
        ToolTipTitleItem9.Text = "Directorio de importación"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Directorio donde se leeran los xml que se desean importar."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "RalleNia"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        ImportXMLRecibidasEdit.SuperTip = SuperToolTip5
        ImportXMLRecibidasEdit.TabIndex = 17
        ' 
        ' FiniTextEdit
        ' 
        FiniTextEdit.EditValue = Nothing
        FiniTextEdit.Location = New Point(194, 27)
        FiniTextEdit.MenuManager = RibbonControl
        FiniTextEdit.Name = "FiniTextEdit"
        FiniTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        FiniTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        FiniTextEdit.Properties.Mask.EditMask = ""
        FiniTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        FiniTextEdit.Size = New Size(194, 20)
        FiniTextEdit.StyleController = LayoutControl1
        ToolTipTitleItem11.Text = "Fecha Inicio"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Fecha mínima de creación del archivo (de Windows) para considerar en la importac" &
    "ión"
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "RalleNia"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        FiniTextEdit.SuperTip = SuperToolTip6
        FiniTextEdit.TabIndex = 19
        ' 
        ' ImportXMLRecibosEdit
        ' 
        ImportXMLRecibosEdit.Location = New Point(194, 123)
        ImportXMLRecibosEdit.MenuManager = RibbonControl
        ImportXMLRecibosEdit.Name = "ImportXMLRecibosEdit"
        ImportXMLRecibosEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        ImportXMLRecibosEdit.Size = New Size(574, 20)
        ImportXMLRecibosEdit.StyleController = LayoutControl1
        ToolTipTitleItem13.Text = "Directorio de importación"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Directorio donde se leeran los xml que se desean importar."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "RalleNia"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        ImportXMLRecibosEdit.SuperTip = SuperToolTip7
        ImportXMLRecibosEdit.TabIndex = 18
        ' 
        ' FfinTextEdit
        ' 
        FfinTextEdit.EditValue = Nothing
        FfinTextEdit.Location = New Point(574, 27)
        FfinTextEdit.MenuManager = RibbonControl
        FfinTextEdit.Name = "FfinTextEdit"
        FfinTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        FfinTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        FfinTextEdit.Properties.Mask.EditMask = ""
        FfinTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        FfinTextEdit.Size = New Size(194, 20)
        FfinTextEdit.StyleController = LayoutControl1
        ToolTipTitleItem15.Text = "Fecha Fin"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Fecha máxima de creación del archivo (de Windows) para considerar en la importaci" &
    "ón"
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "RalleNia"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        FfinTextEdit.SuperTip = SuperToolTip8
        FfinTextEdit.TabIndex = 20
        ' 
        ' LayoutControlGroup1
        ' 
        LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        LayoutControlGroup1.GroupBordersVisible = False
        LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {LayoutControlItem2, LayoutControlItem3, LayoutControlItem4, LayoutControlItem5, LayoutControlItem6, LayoutControlItem7, LayoutControlItem8, EmptySpaceItem1, EmptySpaceItem2, LayoutControlItem11, EmpresasLayoutControlItem, LayoutControlItem12, LayoutControlItem10, LayoutControlItem9})
        LayoutControlGroup1.Name = "Root"
        LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 3, 10)
        LayoutControlGroup1.Size = New Size(780, 557)
        LayoutControlGroup1.TextVisible = False
        ' 
        ' LayoutControlItem2
        ' 
        LayoutControlItem2.Control = ImportXmlPathButtonEdit
        LayoutControlItem2.CustomizationFormText = "Directorio de importación:"
        LayoutControlItem2.Location = New Point(0, 70)
        LayoutControlItem2.Name = "LayoutControlItem2"
        LayoutControlItem2.Size = New Size(760, 24)
        LayoutControlItem2.Text = "Directorio de importación (Emitidas):"
        LayoutControlItem2.TextSize = New Size(179, 13)
        ' 
        ' LayoutControlItem3
        ' 
        LayoutControlItem3.Control = ImportProcesedPathButtonEdit
        LayoutControlItem3.CustomizationFormText = "Directorio de Procesado:"
        LayoutControlItem3.Location = New Point(0, 142)
        LayoutControlItem3.Name = "LayoutControlItem3"
        LayoutControlItem3.Size = New Size(380, 24)
        LayoutControlItem3.Text = "Directorio de Procesado:"
        LayoutControlItem3.TextSize = New Size(179, 13)
        ' 
        ' LayoutControlItem4
        ' 
        LayoutControlItem4.Control = ImportErrorPathButtonEdit
        LayoutControlItem4.CustomizationFormText = "Directorio de Errores:"
        LayoutControlItem4.Location = New Point(380, 142)
        LayoutControlItem4.Name = "LayoutControlItem4"
        LayoutControlItem4.Size = New Size(380, 24)
        LayoutControlItem4.Text = "Directorio de Errores:"
        LayoutControlItem4.TextSize = New Size(179, 13)
        ' 
        ' LayoutControlItem5
        ' 
        LayoutControlItem5.Control = ImportXMLRecibidasEdit
        LayoutControlItem5.CustomizationFormText = "Directorio de importación (Recibidas):"
        LayoutControlItem5.Location = New Point(0, 94)
        LayoutControlItem5.Name = "LayoutControlItem5"
        LayoutControlItem5.Size = New Size(760, 24)
        LayoutControlItem5.Text = "Directorio de importación (Recibidas):"
        LayoutControlItem5.TextSize = New Size(179, 13)
        ' 
        ' LayoutControlItem6
        ' 
        LayoutControlItem6.Control = ImportXMLRecibosEdit
        LayoutControlItem6.CustomizationFormText = "Directorio de importación (Recibos):"
        LayoutControlItem6.Location = New Point(0, 118)
        LayoutControlItem6.Name = "LayoutControlItem6"
        LayoutControlItem6.Size = New Size(760, 24)
        LayoutControlItem6.Text = "Directorio de importación (Recibos):"
        LayoutControlItem6.TextSize = New Size(179, 13)
        ' 
        ' LayoutControlItem7
        ' 
        LayoutControlItem7.Control = FiniTextEdit
        LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        LayoutControlItem7.Location = New Point(0, 22)
        LayoutControlItem7.Name = "LayoutControlItem7"
        LayoutControlItem7.Size = New Size(380, 24)
        LayoutControlItem7.Text = "Fecha Inicio (Creación):"
        LayoutControlItem7.TextSize = New Size(179, 13)
        ' 
        ' LayoutControlItem8
        ' 
        LayoutControlItem8.Control = FfinTextEdit
        LayoutControlItem8.CustomizationFormText = "Fecha Fin (Creación):"
        LayoutControlItem8.Location = New Point(380, 22)
        LayoutControlItem8.Name = "LayoutControlItem8"
        LayoutControlItem8.Size = New Size(380, 24)
        LayoutControlItem8.Text = "Fecha Fin (Creación):"
        LayoutControlItem8.TextSize = New Size(179, 13)
        ' 
        ' EmptySpaceItem1
        ' 
        EmptySpaceItem1.AllowHotTrack = False
        EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        EmptySpaceItem1.Location = New Point(190, 166)
        EmptySpaceItem1.Name = "EmptySpaceItem1"
        EmptySpaceItem1.Size = New Size(190, 23)
        EmptySpaceItem1.TextSize = New Size(0, 0)
        ' 
        ' EmptySpaceItem2
        ' 
        EmptySpaceItem2.AllowHotTrack = False
        EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        EmptySpaceItem2.Location = New Point(380, 166)
        EmptySpaceItem2.Name = "EmptySpaceItem2"
        EmptySpaceItem2.Size = New Size(380, 23)
        EmptySpaceItem2.TextSize = New Size(0, 0)
        ' 
        ' LayoutControlItem11
        ' 
        LayoutControlItem11.Control = ChkEValidaEstatusSAT
        LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        LayoutControlItem11.Location = New Point(0, 166)
        LayoutControlItem11.Name = "LayoutControlItem11"
        LayoutControlItem11.Size = New Size(190, 23)
        LayoutControlItem11.TextSize = New Size(0, 0)
        LayoutControlItem11.TextVisible = False
        LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' EmpresasLayoutControlItem
        ' 
        EmpresasLayoutControlItem.AppearanceItemCaption.FontStyleDelta = FontStyle.Bold
        EmpresasLayoutControlItem.AppearanceItemCaption.ForeColor = Color.Red
        EmpresasLayoutControlItem.AppearanceItemCaption.Options.UseFont = True
        EmpresasLayoutControlItem.AppearanceItemCaption.Options.UseForeColor = True
        EmpresasLayoutControlItem.Control = SucursalLookUpEdit
        EmpresasLayoutControlItem.Location = New Point(0, 46)
        EmpresasLayoutControlItem.Name = "EmpresasLayoutControlItem"
        EmpresasLayoutControlItem.Size = New Size(760, 24)
        EmpresasLayoutControlItem.Text = "Empresas"
        EmpresasLayoutControlItem.TextSize = New Size(179, 13)
        ' 
        ' LayoutControlItem12
        ' 
        LayoutControlItem12.Control = EmpresaLabelControl
        LayoutControlItem12.Location = New Point(0, 0)
        LayoutControlItem12.Name = "LayoutControlItem12"
        LayoutControlItem12.Size = New Size(760, 22)
        LayoutControlItem12.TextSize = New Size(0, 0)
        LayoutControlItem12.TextVisible = False
        ' 
        ' LayoutControlItem10
        ' 
        LayoutControlItem10.Control = SplitContainerControl1
        LayoutControlItem10.Location = New Point(0, 246)
        LayoutControlItem10.Name = "LayoutControlItem10"
        LayoutControlItem10.Size = New Size(760, 298)
        LayoutControlItem10.TextSize = New Size(0, 0)
        LayoutControlItem10.TextVisible = False
        ' 
        ' LayoutControlItem9
        ' 
        LayoutControlItem9.Control = GroupControl1
        LayoutControlItem9.Location = New Point(0, 189)
        LayoutControlItem9.Name = "LayoutControlItem9"
        LayoutControlItem9.Size = New Size(760, 57)
        LayoutControlItem9.TextSize = New Size(0, 0)
        LayoutControlItem9.TextVisible = False
        ' 
        ' ComprobanteImportForm
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(780, 718)
        DescripcionFormulario = "Realiza la importación de comprobantes en los proyectos configurados. Tomando el d" &
    "irectorio de entrada configurado."
        FechaCreacionFormulario = New DateTime(2019, 6, 18, 0, 0, 0, 0)
        IsMdiContainer = True
        KeyPreview = True
        Name = "xGDC110212"
        ProgramadorAutor = "Carlos Ruiz Méndez"
        Text = "Importación de comprobantes"
        Controls.SetChildIndex(Me.RibbonControl, 0)
        Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutControl1.ResumeLayout(False)
        CType(GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        GroupControl1.ResumeLayout(False)
        CType(ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        SplitContainerControl1.ResumeLayout(False)
        CType(LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutControl3.ResumeLayout(False)
        CType(GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        GroupControl3.ResumeLayout(False)
        CType(LayoutControl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        GroupControl2.ResumeLayout(False)
        CType(LayoutControl4, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutControl4.ResumeLayout(False)
        CType(LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutControl2.ResumeLayout(False)
        CType(ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ValidateFiles1GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ImportProcesedPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ImportXmlPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ImportErrorPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ImportXMLRecibidasEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(FiniTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(FiniTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ImportXMLRecibosEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(EmpresasLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
