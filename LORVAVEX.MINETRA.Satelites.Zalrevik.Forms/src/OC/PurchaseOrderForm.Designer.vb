Namespace OC
Partial Class PurchaseOrderForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseOrderForm))
        Me.RibbonPageHerramientas = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupOpciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemGuardar = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroupProrateo = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemAutomatico = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemManual = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroupFacturas = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemVerXML = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAdjuntar = New DevExpress.XtraBars.BarButtonItem()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TextEditFolio = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditSerie = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCtaContable = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditUUID = New DevExpress.XtraEditors.TextEdit()
        Me.ButtonEditNumPartida = New DevExpress.XtraEditors.ButtonEdit()
        Me.TextEditTipoIva = New DevExpress.XtraEditors.TextEdit()
        Me.ButtonEditArchivo = New DevExpress.XtraEditors.ButtonEdit()
        Me.TextEditMoneda = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTipoCambio = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditGranTotal = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditRetISRArren = New DevExpress.XtraEditors.TextEdit()
        Me.GridControlProd = New DevExpress.XtraGrid.GridControl()
        Me.GridViewProd = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnctacontable = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemButtonEditctacontables = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.GridColumnNotas = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TextEditRetIvaArren = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditRetISR = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditRetIVA = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTotalGen = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTotalIESP = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTotalIVA = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTotalDesc = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditSubtotal = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditProveedor = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditTipo = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditJustificacion = New DevExpress.XtraEditors.MemoEdit()
        Me.TextEditContrato = New DevExpress.XtraEditors.ButtonEdit()
        Me.TextEditGastos = New DevExpress.XtraEditors.ButtonEdit()
        Me.TextEditCentros = New DevExpress.XtraEditors.ButtonEdit()
        Me.TextEditOC = New DevExpress.XtraEditors.ButtonEdit()
        Me.TextEditCveProv = New DevExpress.XtraEditors.TextEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRetIvaArren = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRetIVA = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRetISR = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRetISRArren = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.TextEditFechaTimbrado = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRetFletes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TextEditRetFletes = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TextEditFolio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCtaContable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditUUID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditNumPartida.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTipoIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditArchivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMoneda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTipoCambio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditGranTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRetISRArren.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlProd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewProd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEditctacontables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRetIvaArren.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRetISR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRetIVA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTotalGen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTotalIESP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTotalIVA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTotalDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSubtotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditProveedor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditJustificacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditContrato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditGastos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCentros.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditOC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCveProv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRetIvaArren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRetIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRetISR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRetISRArren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditFechaTimbrado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRetFletes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRetFletes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemGuardar, Me.BarButtonItemAdjuntar, Me.BarButtonItem1, Me.BarButtonItem2, Me.BarButtonItemAutomatico, Me.BarButtonItemManual, Me.BarButtonItemVerXML, Me.BarButtonItemPDF})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.MaxItemId = 17
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageHerramientas})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(864, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(864, 515)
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
        Me.RibbonPageHerramientas.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupOpciones, Me.RibbonPageGroupProrateo, Me.RibbonPageGroupFacturas})
        Me.RibbonPageHerramientas.Name = "RibbonPageHerramientas"
        Me.RibbonPageHerramientas.Text = "Herramientas"
        '
        'RibbonPageGroupOpciones
        '
        Me.RibbonPageGroupOpciones.ItemLinks.Add(Me.BarButtonItemGuardar)
        Me.RibbonPageGroupOpciones.Name = "RibbonPageGroupOpciones"
        Me.RibbonPageGroupOpciones.Text = "Opciones"
        '
        'BarButtonItemGuardar
        '
        Me.BarButtonItemGuardar.Caption = "Guardar"
        Me.BarButtonItemGuardar.Id = 9
        Me.BarButtonItemGuardar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemGuardar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemGuardar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemGuardar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemGuardar.Name = "BarButtonItemGuardar"
        Me.BarButtonItemGuardar.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPageGroupProrateo
        '
        Me.RibbonPageGroupProrateo.ItemLinks.Add(Me.BarButtonItemAutomatico)
        Me.RibbonPageGroupProrateo.ItemLinks.Add(Me.BarButtonItemManual)
        Me.RibbonPageGroupProrateo.Name = "RibbonPageGroupProrateo"
        Me.RibbonPageGroupProrateo.Text = "Prorrateado"
        Me.RibbonPageGroupProrateo.Visible = False
        '
        'BarButtonItemAutomatico
        '
        Me.BarButtonItemAutomatico.Caption = "Automatico"
        Me.BarButtonItemAutomatico.Id = 13
        Me.BarButtonItemAutomatico.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAutomatico.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAutomatico.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemAutomatico.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemAutomatico.Name = "BarButtonItemAutomatico"
        Me.BarButtonItemAutomatico.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.BarButtonItemAutomatico.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItemManual
        '
        Me.BarButtonItemManual.Caption = "Manual"
        Me.BarButtonItemManual.Id = 14
        Me.BarButtonItemManual.ImageOptions.Image = CType(resources.GetObject("BarButtonItemManual.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemManual.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemManual.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemManual.Name = "BarButtonItemManual"
        Me.BarButtonItemManual.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.BarButtonItemManual.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonPageGroupFacturas
        '
        Me.RibbonPageGroupFacturas.ItemLinks.Add(Me.BarButtonItemVerXML)
        Me.RibbonPageGroupFacturas.ItemLinks.Add(Me.BarButtonItemPDF)
        Me.RibbonPageGroupFacturas.Name = "RibbonPageGroupFacturas"
        Me.RibbonPageGroupFacturas.Text = "Facturas"
        '
        'BarButtonItemVerXML
        '
        Me.BarButtonItemVerXML.Caption = "Ver XML"
        Me.BarButtonItemVerXML.Id = 15
        Me.BarButtonItemVerXML.ImageOptions.LargeImageIndex = 1
        Me.BarButtonItemVerXML.Name = "BarButtonItemVerXML"
        Me.BarButtonItemVerXML.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemPDF
        '
        Me.BarButtonItemPDF.Caption = "Ver PDF"
        Me.BarButtonItemPDF.Id = 16
        Me.BarButtonItemPDF.ImageOptions.LargeImageIndex = 2
        Me.BarButtonItemPDF.Name = "BarButtonItemPDF"
        Me.BarButtonItemPDF.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 12
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 11
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItemAdjuntar
        '
        Me.BarButtonItemAdjuntar.Caption = "Adjuntar Archivo"
        Me.BarButtonItemAdjuntar.Enabled = False
        Me.BarButtonItemAdjuntar.Id = 10
        Me.BarButtonItemAdjuntar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAdjuntar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAdjuntar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemAdjuntar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemAdjuntar.Name = "BarButtonItemAdjuntar"
        Me.BarButtonItemAdjuntar.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TextEditRetFletes)
        Me.LayoutControl1.Controls.Add(Me.TextEditFechaTimbrado)
        Me.LayoutControl1.Controls.Add(Me.TextEditFolio)
        Me.LayoutControl1.Controls.Add(Me.TextEditSerie)
        Me.LayoutControl1.Controls.Add(Me.TextEditCtaContable)
        Me.LayoutControl1.Controls.Add(Me.TextEditUUID)
        Me.LayoutControl1.Controls.Add(Me.ButtonEditNumPartida)
        Me.LayoutControl1.Controls.Add(Me.TextEditTipoIva)
        Me.LayoutControl1.Controls.Add(Me.ButtonEditArchivo)
        Me.LayoutControl1.Controls.Add(Me.TextEditMoneda)
        Me.LayoutControl1.Controls.Add(Me.TextEditTipoCambio)
        Me.LayoutControl1.Controls.Add(Me.TextEditGranTotal)
        Me.LayoutControl1.Controls.Add(Me.TextEditRetISRArren)
        Me.LayoutControl1.Controls.Add(Me.GridControlProd)
        Me.LayoutControl1.Controls.Add(Me.TextEditRetIvaArren)
        Me.LayoutControl1.Controls.Add(Me.TextEditRetISR)
        Me.LayoutControl1.Controls.Add(Me.TextEditRetIVA)
        Me.LayoutControl1.Controls.Add(Me.TextEditTotalGen)
        Me.LayoutControl1.Controls.Add(Me.TextEditTotalIESP)
        Me.LayoutControl1.Controls.Add(Me.TextEditTotalIVA)
        Me.LayoutControl1.Controls.Add(Me.TextEditTotalDesc)
        Me.LayoutControl1.Controls.Add(Me.TextEditSubtotal)
        Me.LayoutControl1.Controls.Add(Me.TextEditProveedor)
        Me.LayoutControl1.Controls.Add(Me.TextEditTipo)
        Me.LayoutControl1.Controls.Add(Me.TextEditJustificacion)
        Me.LayoutControl1.Controls.Add(Me.TextEditContrato)
        Me.LayoutControl1.Controls.Add(Me.TextEditGastos)
        Me.LayoutControl1.Controls.Add(Me.TextEditCentros)
        Me.LayoutControl1.Controls.Add(Me.TextEditOC)
        Me.LayoutControl1.Controls.Add(Me.TextEditCveProv)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(1229, 442, 650, 400)
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(864, 515)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TextEditFolio
        '
        Me.TextEditFolio.Location = New System.Drawing.Point(682, 12)
        Me.TextEditFolio.MenuManager = Me.RibbonControl
        Me.TextEditFolio.Name = "TextEditFolio"
        Me.TextEditFolio.Properties.ReadOnly = True
        Me.TextEditFolio.Size = New System.Drawing.Size(170, 20)
        Me.TextEditFolio.StyleController = Me.LayoutControl1
        Me.TextEditFolio.TabIndex = 34
        '
        'TextEditSerie
        '
        Me.TextEditSerie.Location = New System.Drawing.Point(508, 12)
        Me.TextEditSerie.MenuManager = Me.RibbonControl
        Me.TextEditSerie.Name = "TextEditSerie"
        Me.TextEditSerie.Properties.ReadOnly = True
        Me.TextEditSerie.Size = New System.Drawing.Size(135, 20)
        Me.TextEditSerie.StyleController = Me.LayoutControl1
        Me.TextEditSerie.TabIndex = 33
        '
        'TextEditCtaContable
        '
        Me.TextEditCtaContable.Location = New System.Drawing.Point(129, 228)
        Me.TextEditCtaContable.MenuManager = Me.RibbonControl
        Me.TextEditCtaContable.Name = "TextEditCtaContable"
        Me.TextEditCtaContable.Size = New System.Drawing.Size(340, 20)
        Me.TextEditCtaContable.StyleController = Me.LayoutControl1
        Me.TextEditCtaContable.TabIndex = 32
        '
        'TextEditUUID
        '
        Me.TextEditUUID.Location = New System.Drawing.Point(129, 12)
        Me.TextEditUUID.MenuManager = Me.RibbonControl
        Me.TextEditUUID.Name = "TextEditUUID"
        Me.TextEditUUID.Properties.ReadOnly = True
        Me.TextEditUUID.Size = New System.Drawing.Size(340, 20)
        Me.TextEditUUID.StyleController = Me.LayoutControl1
        Me.TextEditUUID.TabIndex = 31
        '
        'ButtonEditNumPartida
        '
        Me.ButtonEditNumPartida.Location = New System.Drawing.Point(129, 156)
        Me.ButtonEditNumPartida.MenuManager = Me.RibbonControl
        Me.ButtonEditNumPartida.Name = "ButtonEditNumPartida"
        Me.ButtonEditNumPartida.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditNumPartida.Size = New System.Drawing.Size(340, 20)
        Me.ButtonEditNumPartida.StyleController = Me.LayoutControl1
        Me.ButtonEditNumPartida.TabIndex = 30
        '
        'TextEditTipoIva
        '
        Me.TextEditTipoIva.Location = New System.Drawing.Point(578, 36)
        Me.TextEditTipoIva.MenuManager = Me.RibbonControl
        Me.TextEditTipoIva.Name = "TextEditTipoIva"
        Me.TextEditTipoIva.Properties.ReadOnly = True
        Me.TextEditTipoIva.Size = New System.Drawing.Size(65, 20)
        Me.TextEditTipoIva.StyleController = Me.LayoutControl1
        Me.TextEditTipoIva.TabIndex = 29
        '
        'ButtonEditArchivo
        '
        Me.ButtonEditArchivo.Location = New System.Drawing.Point(129, 324)
        Me.ButtonEditArchivo.MenuManager = Me.RibbonControl
        Me.ButtonEditArchivo.Name = "ButtonEditArchivo"
        Me.ButtonEditArchivo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditArchivo.Size = New System.Drawing.Size(723, 20)
        Me.ButtonEditArchivo.StyleController = Me.LayoutControl1
        Me.ButtonEditArchivo.TabIndex = 28
        '
        'TextEditMoneda
        '
        Me.TextEditMoneda.Location = New System.Drawing.Point(742, 60)
        Me.TextEditMoneda.MenuManager = Me.RibbonControl
        Me.TextEditMoneda.Name = "TextEditMoneda"
        Me.TextEditMoneda.Properties.ReadOnly = True
        Me.TextEditMoneda.Size = New System.Drawing.Size(77, 20)
        Me.TextEditMoneda.StyleController = Me.LayoutControl1
        Me.TextEditMoneda.TabIndex = 27
        '
        'TextEditTipoCambio
        '
        Me.TextEditTipoCambio.EditValue = "0"
        Me.TextEditTipoCambio.Location = New System.Drawing.Point(742, 84)
        Me.TextEditTipoCambio.MenuManager = Me.RibbonControl
        Me.TextEditTipoCambio.Name = "TextEditTipoCambio"
        Me.TextEditTipoCambio.Properties.ReadOnly = True
        Me.TextEditTipoCambio.Size = New System.Drawing.Size(110, 20)
        Me.TextEditTipoCambio.StyleController = Me.LayoutControl1
        Me.TextEditTipoCambio.TabIndex = 26
        '
        'TextEditGranTotal
        '
        Me.TextEditGranTotal.EditValue = "0"
        Me.TextEditGranTotal.Location = New System.Drawing.Point(742, 36)
        Me.TextEditGranTotal.MenuManager = Me.RibbonControl
        Me.TextEditGranTotal.Name = "TextEditGranTotal"
        Me.TextEditGranTotal.Properties.ReadOnly = True
        Me.TextEditGranTotal.Size = New System.Drawing.Size(110, 20)
        Me.TextEditGranTotal.StyleController = Me.LayoutControl1
        Me.TextEditGranTotal.TabIndex = 24
        '
        'TextEditRetISRArren
        '
        Me.TextEditRetISRArren.EditValue = "0"
        Me.TextEditRetISRArren.Location = New System.Drawing.Point(578, 252)
        Me.TextEditRetISRArren.MenuManager = Me.RibbonControl
        Me.TextEditRetISRArren.Name = "TextEditRetISRArren"
        Me.TextEditRetISRArren.Size = New System.Drawing.Size(65, 20)
        Me.TextEditRetISRArren.StyleController = Me.LayoutControl1
        Me.TextEditRetISRArren.TabIndex = 23
        '
        'GridControlProd
        '
        Me.GridControlProd.Location = New System.Drawing.Point(12, 348)
        Me.GridControlProd.MainView = Me.GridViewProd
        Me.GridControlProd.MenuManager = Me.RibbonControl
        Me.GridControlProd.Name = "GridControlProd"
        Me.GridControlProd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEditctacontables})
        Me.GridControlProd.Size = New System.Drawing.Size(840, 155)
        Me.GridControlProd.TabIndex = 22
        Me.GridControlProd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewProd})
        '
        'GridViewProd
        '
        Me.GridViewProd.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumnctacontable, Me.GridColumnNotas})
        Me.GridViewProd.GridControl = Me.GridControlProd
        Me.GridViewProd.Name = "GridViewProd"
        Me.GridViewProd.OptionsPrint.AutoWidth = False
        Me.GridViewProd.OptionsView.ColumnAutoWidth = False
        Me.GridViewProd.OptionsView.ShowFooter = True
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Cantidad"
        Me.GridColumn1.FieldName = "Cantidad"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Codigo"
        Me.GridColumn2.FieldName = "Codigo"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Descripcion"
        Me.GridColumn3.FieldName = "Descripcion"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        Me.GridColumn3.Width = 358
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "P.Unitario"
        Me.GridColumn4.FieldName = "PrecioUnitario"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "%IVA"
        Me.GridColumn5.FieldName = "PorcIVA"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Valor IVA"
        Me.GridColumn6.FieldName = "ValorIVA"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ValorIVA", "IVA={0:#.##}")})
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 5
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "% IEPS"
        Me.GridColumn7.FieldName = "PorcIEPS"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.OptionsColumn.AllowEdit = False
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 6
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "Valor IEPS"
        Me.GridColumn8.FieldName = "ValorIEPS"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.OptionsColumn.AllowEdit = False
        Me.GridColumn8.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ValorIEPS", "IEPS={0:#.##}")})
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 7
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "SubTotal"
        Me.GridColumn9.FieldName = "SubTotal"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.OptionsColumn.AllowEdit = False
        Me.GridColumn9.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "SubTotal", "Subtotal={0:#.##}")})
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 8
        '
        'GridColumnctacontable
        '
        Me.GridColumnctacontable.Caption = "CtaContable"
        Me.GridColumnctacontable.ColumnEdit = Me.RepositoryItemButtonEditctacontables
        Me.GridColumnctacontable.FieldName = "ctacontable"
        Me.GridColumnctacontable.Name = "GridColumnctacontable"
        '
        'RepositoryItemButtonEditctacontables
        '
        Me.RepositoryItemButtonEditctacontables.AutoHeight = False
        Me.RepositoryItemButtonEditctacontables.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEditctacontables.Name = "RepositoryItemButtonEditctacontables"
        '
        'GridColumnNotas
        '
        Me.GridColumnNotas.Caption = "Notas"
        Me.GridColumnNotas.FieldName = "Notas"
        Me.GridColumnNotas.Name = "GridColumnNotas"
        Me.GridColumnNotas.Visible = True
        Me.GridColumnNotas.VisibleIndex = 9
        Me.GridColumnNotas.Width = 300
        '
        'TextEditRetIvaArren
        '
        Me.TextEditRetIvaArren.EditValue = "0"
        Me.TextEditRetIvaArren.Location = New System.Drawing.Point(578, 228)
        Me.TextEditRetIvaArren.MenuManager = Me.RibbonControl
        Me.TextEditRetIvaArren.Name = "TextEditRetIvaArren"
        Me.TextEditRetIvaArren.Size = New System.Drawing.Size(65, 20)
        Me.TextEditRetIvaArren.StyleController = Me.LayoutControl1
        Me.TextEditRetIvaArren.TabIndex = 21
        '
        'TextEditRetISR
        '
        Me.TextEditRetISR.EditValue = "0"
        Me.TextEditRetISR.Location = New System.Drawing.Point(578, 132)
        Me.TextEditRetISR.MenuManager = Me.RibbonControl
        Me.TextEditRetISR.Name = "TextEditRetISR"
        Me.TextEditRetISR.Properties.ReadOnly = True
        Me.TextEditRetISR.Size = New System.Drawing.Size(65, 20)
        Me.TextEditRetISR.StyleController = Me.LayoutControl1
        Me.TextEditRetISR.TabIndex = 19
        '
        'TextEditRetIVA
        '
        Me.TextEditRetIVA.EditValue = "0"
        Me.TextEditRetIVA.Location = New System.Drawing.Point(578, 108)
        Me.TextEditRetIVA.MenuManager = Me.RibbonControl
        Me.TextEditRetIVA.Name = "TextEditRetIVA"
        Me.TextEditRetIVA.Properties.ReadOnly = True
        Me.TextEditRetIVA.Size = New System.Drawing.Size(65, 20)
        Me.TextEditRetIVA.StyleController = Me.LayoutControl1
        Me.TextEditRetIVA.TabIndex = 18
        '
        'TextEditTotalGen
        '
        Me.TextEditTotalGen.EditValue = "0"
        Me.TextEditTotalGen.Location = New System.Drawing.Point(578, 204)
        Me.TextEditTotalGen.MenuManager = Me.RibbonControl
        Me.TextEditTotalGen.Name = "TextEditTotalGen"
        Me.TextEditTotalGen.Size = New System.Drawing.Size(65, 20)
        Me.TextEditTotalGen.StyleController = Me.LayoutControl1
        Me.TextEditTotalGen.TabIndex = 17
        '
        'TextEditTotalIESP
        '
        Me.TextEditTotalIESP.EditValue = "0"
        Me.TextEditTotalIESP.Location = New System.Drawing.Point(578, 180)
        Me.TextEditTotalIESP.MenuManager = Me.RibbonControl
        Me.TextEditTotalIESP.Name = "TextEditTotalIESP"
        Me.TextEditTotalIESP.Size = New System.Drawing.Size(65, 20)
        Me.TextEditTotalIESP.StyleController = Me.LayoutControl1
        Me.TextEditTotalIESP.TabIndex = 16
        '
        'TextEditTotalIVA
        '
        Me.TextEditTotalIVA.EditValue = "0"
        Me.TextEditTotalIVA.Location = New System.Drawing.Point(578, 84)
        Me.TextEditTotalIVA.MenuManager = Me.RibbonControl
        Me.TextEditTotalIVA.Name = "TextEditTotalIVA"
        Me.TextEditTotalIVA.Properties.ReadOnly = True
        Me.TextEditTotalIVA.Size = New System.Drawing.Size(65, 20)
        Me.TextEditTotalIVA.StyleController = Me.LayoutControl1
        Me.TextEditTotalIVA.TabIndex = 15
        '
        'TextEditTotalDesc
        '
        Me.TextEditTotalDesc.EditValue = "0"
        Me.TextEditTotalDesc.Location = New System.Drawing.Point(578, 156)
        Me.TextEditTotalDesc.MenuManager = Me.RibbonControl
        Me.TextEditTotalDesc.Name = "TextEditTotalDesc"
        Me.TextEditTotalDesc.Size = New System.Drawing.Size(65, 20)
        Me.TextEditTotalDesc.StyleController = Me.LayoutControl1
        Me.TextEditTotalDesc.TabIndex = 14
        '
        'TextEditSubtotal
        '
        Me.TextEditSubtotal.EditValue = "0"
        Me.TextEditSubtotal.Location = New System.Drawing.Point(578, 60)
        Me.TextEditSubtotal.MenuManager = Me.RibbonControl
        Me.TextEditSubtotal.Name = "TextEditSubtotal"
        Me.TextEditSubtotal.Properties.ReadOnly = True
        Me.TextEditSubtotal.Size = New System.Drawing.Size(65, 20)
        Me.TextEditSubtotal.StyleController = Me.LayoutControl1
        Me.TextEditSubtotal.TabIndex = 13
        '
        'TextEditProveedor
        '
        Me.TextEditProveedor.Location = New System.Drawing.Point(129, 60)
        Me.TextEditProveedor.MenuManager = Me.RibbonControl
        Me.TextEditProveedor.Name = "TextEditProveedor"
        Me.TextEditProveedor.Properties.ReadOnly = True
        Me.TextEditProveedor.Size = New System.Drawing.Size(340, 20)
        Me.TextEditProveedor.StyleController = Me.LayoutControl1
        Me.TextEditProveedor.TabIndex = 7
        '
        'TextEditTipo
        '
        Me.TextEditTipo.EditValue = "N"
        Me.TextEditTipo.Location = New System.Drawing.Point(129, 84)
        Me.TextEditTipo.MenuManager = Me.RibbonControl
        Me.TextEditTipo.Name = "TextEditTipo"
        Me.TextEditTipo.Properties.ReadOnly = True
        Me.TextEditTipo.Size = New System.Drawing.Size(340, 20)
        Me.TextEditTipo.StyleController = Me.LayoutControl1
        Me.TextEditTipo.TabIndex = 4
        '
        'TextEditJustificacion
        '
        Me.TextEditJustificacion.Location = New System.Drawing.Point(129, 276)
        Me.TextEditJustificacion.MenuManager = Me.RibbonControl
        Me.TextEditJustificacion.Name = "TextEditJustificacion"
        Me.TextEditJustificacion.Size = New System.Drawing.Size(340, 44)
        Me.TextEditJustificacion.StyleController = Me.LayoutControl1
        Me.TextEditJustificacion.TabIndex = 12
        '
        'TextEditContrato
        '
        Me.TextEditContrato.Location = New System.Drawing.Point(129, 180)
        Me.TextEditContrato.MenuManager = Me.RibbonControl
        Me.TextEditContrato.Name = "TextEditContrato"
        Me.TextEditContrato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TextEditContrato.Size = New System.Drawing.Size(340, 20)
        Me.TextEditContrato.StyleController = Me.LayoutControl1
        Me.TextEditContrato.TabIndex = 8
        '
        'TextEditGastos
        '
        Me.TextEditGastos.Location = New System.Drawing.Point(129, 204)
        Me.TextEditGastos.MenuManager = Me.RibbonControl
        Me.TextEditGastos.Name = "TextEditGastos"
        Me.TextEditGastos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TextEditGastos.Size = New System.Drawing.Size(340, 20)
        Me.TextEditGastos.StyleController = Me.LayoutControl1
        Me.TextEditGastos.TabIndex = 10
        '
        'TextEditCentros
        '
        Me.TextEditCentros.Location = New System.Drawing.Point(129, 252)
        Me.TextEditCentros.MenuManager = Me.RibbonControl
        Me.TextEditCentros.Name = "TextEditCentros"
        Me.TextEditCentros.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TextEditCentros.Properties.ReadOnly = True
        Me.TextEditCentros.Size = New System.Drawing.Size(340, 20)
        Me.TextEditCentros.StyleController = Me.LayoutControl1
        Me.TextEditCentros.TabIndex = 11
        '
        'TextEditOC
        '
        Me.TextEditOC.EditValue = ""
        Me.TextEditOC.Location = New System.Drawing.Point(129, 132)
        Me.TextEditOC.MenuManager = Me.RibbonControl
        Me.TextEditOC.Name = "TextEditOC"
        Me.TextEditOC.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TextEditOC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEditOC.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TextEditOC.Properties.Appearance.Options.UseBackColor = True
        Me.TextEditOC.Properties.Appearance.Options.UseFont = True
        Me.TextEditOC.Properties.Appearance.Options.UseForeColor = True
        Me.TextEditOC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TextEditOC.Properties.ReadOnly = True
        Me.TextEditOC.Size = New System.Drawing.Size(340, 20)
        Me.TextEditOC.StyleController = Me.LayoutControl1
        Me.TextEditOC.TabIndex = 5
        Me.TextEditOC.Tag = ""
        '
        'TextEditCveProv
        '
        Me.TextEditCveProv.Location = New System.Drawing.Point(129, 36)
        Me.TextEditCveProv.MenuManager = Me.RibbonControl
        Me.TextEditCveProv.Name = "TextEditCveProv"
        Me.TextEditCveProv.Properties.ReadOnly = True
        Me.TextEditCveProv.Size = New System.Drawing.Size(340, 20)
        Me.TextEditCveProv.StyleController = Me.LayoutControl1
        Me.TextEditCveProv.TabIndex = 6
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9, Me.LayoutControlItem19, Me.LayoutControlItem24, Me.LayoutControlItem27, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem15, Me.LayoutControlItemRetIvaArren, Me.EmptySpaceItem3, Me.LayoutControlItem16, Me.LayoutControlItem25, Me.LayoutControlItem21, Me.LayoutControlItem10, Me.LayoutControlItem23, Me.LayoutControlItem11, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItemRetISRArren, Me.LayoutControlItem17, Me.LayoutControlItem6, Me.LayoutControlItem2, Me.LayoutControlItem1, Me.LayoutControlItem12, Me.LayoutControlItemRetISR, Me.LayoutControlItem26, Me.LayoutControlItemRetIVA, Me.LayoutControlItemRetFletes, Me.LayoutControlItem18, Me.LayoutControlItem20})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(864, 515)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.TextEditJustificacion
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 264)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(461, 48)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(461, 48)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(461, 48)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.Text = "Justificacion:"
        Me.LayoutControlItem9.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.GridControlProd
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 336)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(844, 159)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem24.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem24.Control = Me.ButtonEditArchivo
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 312)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(844, 24)
        Me.LayoutControlItem24.Text = "Archivo"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(114, 13)
        Me.LayoutControlItem24.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.TextEditUUID
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem27.Text = "UUID"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem3.Control = Me.TextEditCveProv
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "Clave Proveedor:"
        Me.LayoutControlItem3.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem4.Control = Me.TextEditProveedor
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem4.Text = "Nombre Proveedor:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem1.Control = Me.TextEditTipo
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem1.Text = "Tipo de Orden:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(114, 13)
        Me.LayoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem2.Control = Me.TextEditOC
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 120)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "Orden de Compra:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.ButtonEditNumPartida
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 144)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem26.Text = "Num. Partida"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TextEditContrato
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 168)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem5.Text = "Contrato:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TextEditGastos
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 192)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem7.Text = "Conceptos de gasto:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.TextEditCentros
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 240)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem8.Text = "Centro de Costo:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem15.Control = Me.TextEditCtaContable
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 216)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem15.Text = "Cuenta Contable:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItemRetIvaArren
        '
        Me.LayoutControlItemRetIvaArren.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItemRetIvaArren.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItemRetIvaArren.ContentVisible = False
        Me.LayoutControlItemRetIvaArren.Control = Me.TextEditRetIvaArren
        Me.LayoutControlItemRetIvaArren.Location = New System.Drawing.Point(461, 216)
        Me.LayoutControlItemRetIvaArren.Name = "LayoutControlItemRetIvaArren"
        Me.LayoutControlItemRetIvaArren.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItemRetIvaArren.Text = "Ret. IVAxArren"
        Me.LayoutControlItemRetIvaArren.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemRetIvaArren.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItemRetIvaArren.TextToControlDistance = 5
        Me.LayoutControlItemRetIvaArren.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(635, 144)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(209, 168)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.TextEditSerie
        Me.LayoutControlItem16.Location = New System.Drawing.Point(461, 0)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItem16.Text = "Serie"
        Me.LayoutControlItem16.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(30, 20)
        Me.LayoutControlItem16.TextToControlDistance = 5
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.TextEditTipoIva
        Me.LayoutControlItem25.Location = New System.Drawing.Point(461, 24)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItem25.Text = "Tipo IVA"
        Me.LayoutControlItem25.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItem25.TextToControlDistance = 5
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.TextEditGranTotal
        Me.LayoutControlItem21.Location = New System.Drawing.Point(635, 24)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(209, 24)
        Me.LayoutControlItem21.Text = "Gran Total"
        Me.LayoutControlItem21.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(90, 13)
        Me.LayoutControlItem21.TextToControlDistance = 5
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem10.Control = Me.TextEditSubtotal
        Me.LayoutControlItem10.Location = New System.Drawing.Point(461, 48)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItem10.Text = "SubTotal"
        Me.LayoutControlItem10.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItem10.TextToControlDistance = 5
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.TextEditMoneda
        Me.LayoutControlItem23.Location = New System.Drawing.Point(635, 48)
        Me.LayoutControlItem23.MaxSize = New System.Drawing.Size(176, 24)
        Me.LayoutControlItem23.MinSize = New System.Drawing.Size(176, 24)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(209, 24)
        Me.LayoutControlItem23.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem23.Text = "Moneda"
        Me.LayoutControlItem23.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(90, 20)
        Me.LayoutControlItem23.TextToControlDistance = 5
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.ContentVisible = False
        Me.LayoutControlItem11.Control = Me.TextEditTotalDesc
        Me.LayoutControlItem11.Location = New System.Drawing.Point(461, 144)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItem11.Text = "Total Descuento"
        Me.LayoutControlItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItem11.TextToControlDistance = 5
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem12.Control = Me.TextEditTotalIVA
        Me.LayoutControlItem12.Location = New System.Drawing.Point(461, 72)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItem12.Text = "Total IVA"
        Me.LayoutControlItem12.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItem12.TextToControlDistance = 5
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.ContentVisible = False
        Me.LayoutControlItem13.Control = Me.TextEditTotalIESP
        Me.LayoutControlItem13.Location = New System.Drawing.Point(461, 168)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItem13.Text = "Total IEPS"
        Me.LayoutControlItem13.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItem13.TextToControlDistance = 5
        '
        'LayoutControlItemRetIVA
        '
        Me.LayoutControlItemRetIVA.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItemRetIVA.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItemRetIVA.Control = Me.TextEditRetIVA
        Me.LayoutControlItemRetIVA.Location = New System.Drawing.Point(461, 96)
        Me.LayoutControlItemRetIVA.Name = "LayoutControlItemRetIVA"
        Me.LayoutControlItemRetIVA.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItemRetIVA.Text = "Ret. IVA"
        Me.LayoutControlItemRetIVA.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemRetIVA.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItemRetIVA.TextToControlDistance = 5
        '
        'LayoutControlItemRetISR
        '
        Me.LayoutControlItemRetISR.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItemRetISR.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItemRetISR.Control = Me.TextEditRetISR
        Me.LayoutControlItemRetISR.Location = New System.Drawing.Point(461, 120)
        Me.LayoutControlItemRetISR.Name = "LayoutControlItemRetISR"
        Me.LayoutControlItemRetISR.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItemRetISR.Text = "Ret. ISR"
        Me.LayoutControlItemRetISR.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemRetISR.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItemRetISR.TextToControlDistance = 5
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem14.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem14.ContentVisible = False
        Me.LayoutControlItem14.Control = Me.TextEditTotalGen
        Me.LayoutControlItem14.Location = New System.Drawing.Point(461, 192)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(174, 24)
        Me.LayoutControlItem14.Text = "Total General"
        Me.LayoutControlItem14.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItem14.TextToControlDistance = 5
        '
        'LayoutControlItemRetISRArren
        '
        Me.LayoutControlItemRetISRArren.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItemRetISRArren.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItemRetISRArren.ContentVisible = False
        Me.LayoutControlItemRetISRArren.Control = Me.TextEditRetISRArren
        Me.LayoutControlItemRetISRArren.Location = New System.Drawing.Point(461, 240)
        Me.LayoutControlItemRetISRArren.Name = "LayoutControlItemRetISRArren"
        Me.LayoutControlItemRetISRArren.Size = New System.Drawing.Size(174, 72)
        Me.LayoutControlItemRetISRArren.Text = "Ret. ISRxArren"
        Me.LayoutControlItemRetISRArren.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemRetISRArren.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItemRetISRArren.TextToControlDistance = 5
        Me.LayoutControlItemRetISRArren.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.TextEditFolio
        Me.LayoutControlItem17.Location = New System.Drawing.Point(635, 0)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(209, 24)
        Me.LayoutControlItem17.Text = "Folio"
        Me.LayoutControlItem17.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(30, 20)
        Me.LayoutControlItem17.TextToControlDistance = 5
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TextEditTipoCambio
        Me.LayoutControlItem6.Location = New System.Drawing.Point(635, 72)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(209, 24)
        Me.LayoutControlItem6.Text = "Tipo de Cambio"
        Me.LayoutControlItem6.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(90, 20)
        Me.LayoutControlItem6.TextToControlDistance = 5
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertImage(My.Resources.Resources._5, "_5", GetType(My.Resources.Resources), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "_5")
        Me.ImageCollection1.Images.SetKeyName(1, "ExportXML.png")
        Me.ImageCollection1.Images.SetKeyName(2, "PDF.png")
        '
        'TextEditFechaTimbrado
        '
        Me.TextEditFechaTimbrado.Location = New System.Drawing.Point(129, 108)
        Me.TextEditFechaTimbrado.MenuManager = Me.RibbonControl
        Me.TextEditFechaTimbrado.Name = "TextEditFechaTimbrado"
        Me.TextEditFechaTimbrado.Properties.ReadOnly = True
        Me.TextEditFechaTimbrado.Size = New System.Drawing.Size(340, 20)
        Me.TextEditFechaTimbrado.StyleController = Me.LayoutControl1
        Me.TextEditFechaTimbrado.TabIndex = 35
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.TextEditFechaTimbrado
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.ShowInCustomizationForm = False
        Me.LayoutControlItem18.Size = New System.Drawing.Size(461, 24)
        Me.LayoutControlItem18.Text = "Fecha Timbrado:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(114, 13)
        '
        'LayoutControlItemRetFletes
        '
        Me.LayoutControlItemRetFletes.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItemRetFletes.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItemRetFletes.ContentVisible = False
        Me.LayoutControlItemRetFletes.Location = New System.Drawing.Point(635, 96)
        Me.LayoutControlItemRetFletes.Name = "LayoutControlItemRetFletes"
        Me.LayoutControlItemRetFletes.Size = New System.Drawing.Size(209, 24)
        Me.LayoutControlItemRetFletes.Text = "Ret. 4% Fletes"
        Me.LayoutControlItemRetFletes.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemRetFletes.TextSize = New System.Drawing.Size(100, 20)
        Me.LayoutControlItemRetFletes.TextToControlDistance = 5
        Me.LayoutControlItemRetFletes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'TextEditRetFletes
        '
        Me.TextEditRetFletes.Location = New System.Drawing.Point(764, 132)
        Me.TextEditRetFletes.MenuManager = Me.RibbonControl
        Me.TextEditRetFletes.Name = "TextEditRetFletes"
        Me.TextEditRetFletes.Size = New System.Drawing.Size(88, 20)
        Me.TextEditRetFletes.StyleController = Me.LayoutControl1
        Me.TextEditRetFletes.TabIndex = 36
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.ContentVisible = False
        Me.LayoutControlItem20.Control = Me.TextEditRetFletes
        Me.LayoutControlItem20.Location = New System.Drawing.Point(635, 120)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(209, 24)
        Me.LayoutControlItem20.Text = "Fletes"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(114, 13)
        '
        'PurchaseOrderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 680)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("PurchaseOrderForm.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "PurchaseOrderForm"
        Me.Text = "Asignar OC existente a factura."
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TextEditFolio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCtaContable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditUUID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditNumPartida.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTipoIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditArchivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMoneda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTipoCambio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditGranTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRetISRArren.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlProd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewProd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEditctacontables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRetIvaArren.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRetISR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRetIVA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTotalGen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTotalIESP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTotalIVA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTotalDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSubtotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditProveedor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditJustificacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditContrato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditGastos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCentros.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditOC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCveProv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRetIvaArren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRetIVA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRetISR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRetISRArren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditFechaTimbrado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRetFletes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRetFletes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
