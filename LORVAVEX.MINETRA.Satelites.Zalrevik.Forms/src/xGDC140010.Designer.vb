<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC140010))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutImportLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ChkEValidarEstatusSAT = New DevExpress.XtraEditors.CheckEdit()
        Me.ExportCustomNameButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.Check_ImpuestosDetalles = New DevExpress.XtraEditors.CheckEdit()
        Me.Check_ImpuestosSum = New DevExpress.XtraEditors.CheckEdit()
        Me.Check_Impuestos = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.ProdTrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProdProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProductoCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.TrabajadorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ProveedorCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ClienteCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ImportSourceComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.txtIDProyEspirit = New DevExpress.XtraEditors.TextEdit()
        Me.chkImportarEspirit = New System.Windows.Forms.CheckBox()
        Me.TipoFechaComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CtaIvaXCobrarTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CtaIvaXPagarTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ImportProcesedPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportXmlPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportErrorPathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportXMLRecibidasTextEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.ImportXMLRecibosTextEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup8 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImportSourceLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.XtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.LORVAVEX.MINETRA.WinForms.GeneralWaitForm), True, True)
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EstadoDeCuentaCombustibleCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.LayoutImportLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkEValidarEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExportCustomNameButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Check_ImpuestosDetalles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Check_ImpuestosSum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Check_Impuestos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportSourceComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.txtIDProyEspirit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TipoFechaComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CtaIvaXCobrarTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CtaIvaXPagarTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportProcesedPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportXmlPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportErrorPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportXMLRecibidasTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportXMLRecibosTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportSourceLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EstadoDeCuentaCombustibleCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(780, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.XtraScrollableControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 560)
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
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Herramientas"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'SaveBarButtonItem
        '
        Me.SaveBarButtonItem.Caption = "Guardar"
        Me.SaveBarButtonItem.Id = 9
        Me.SaveBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LayoutControl1)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(763, 598)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Configuración General de Zalrevik"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.LayoutImportLookUpEdit)
        Me.LayoutControl1.Controls.Add(Me.ChkEValidarEstatusSAT)
        Me.LayoutControl1.Controls.Add(Me.ExportCustomNameButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.Check_ImpuestosDetalles)
        Me.LayoutControl1.Controls.Add(Me.Check_ImpuestosSum)
        Me.LayoutControl1.Controls.Add(Me.Check_Impuestos)
        Me.LayoutControl1.Controls.Add(Me.GroupControl4)
        Me.LayoutControl1.Controls.Add(Me.ImportSourceComboBoxEdit)
        Me.LayoutControl1.Controls.Add(Me.GroupControl2)
        Me.LayoutControl1.Controls.Add(Me.CtaIvaXCobrarTextEdit)
        Me.LayoutControl1.Controls.Add(Me.CtaIvaXPagarTextEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportProcesedPathButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportXmlPathButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportErrorPathButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportXMLRecibidasTextEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportXMLRecibosTextEdit)
        Me.LayoutControl1.Controls.Add(Me.EstadoDeCuentaCombustibleCheckEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(2, 23)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(818, 255, 362, 350))
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(759, 573)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'LayoutImportLookUpEdit
        '
        Me.LayoutImportLookUpEdit.Location = New System.Drawing.Point(206, 250)
        Me.LayoutImportLookUpEdit.MenuManager = Me.RibbonControl
        Me.LayoutImportLookUpEdit.Name = "LayoutImportLookUpEdit"
        Me.LayoutImportLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LayoutImportLookUpEdit.Size = New System.Drawing.Size(512, 20)
        Me.LayoutImportLookUpEdit.StyleController = Me.LayoutControl1
        Me.LayoutImportLookUpEdit.TabIndex = 20
        '
        'ChkEValidarEstatusSAT
        '
        Me.ChkEValidarEstatusSAT.Location = New System.Drawing.Point(24, 274)
        Me.ChkEValidarEstatusSAT.MenuManager = Me.RibbonControl
        Me.ChkEValidarEstatusSAT.Name = "ChkEValidarEstatusSAT"
        Me.ChkEValidarEstatusSAT.Properties.Caption = "Validar Estatus en SAT"
        Me.ChkEValidarEstatusSAT.Size = New System.Drawing.Size(171, 20)
        Me.ChkEValidarEstatusSAT.StyleController = Me.LayoutControl1
        ToolTipTitleItem1.Text = "Validar Estatus en SAT"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Indica si el estatus del comprobante que se importará debe tomar el estatus del c" & _
    "omprobante en el SAT"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ChkEValidarEstatusSAT.SuperTip = SuperToolTip1
        Me.ChkEValidarEstatusSAT.TabIndex = 19
        '
        'ExportCustomNameButtonEdit
        '
        Me.ExportCustomNameButtonEdit.Location = New System.Drawing.Point(206, 529)
        Me.ExportCustomNameButtonEdit.MenuManager = Me.RibbonControl
        Me.ExportCustomNameButtonEdit.Name = "ExportCustomNameButtonEdit"
        Me.ExportCustomNameButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ExportCustomNameButtonEdit.Properties.ReadOnly = True
        Me.ExportCustomNameButtonEdit.Size = New System.Drawing.Size(512, 20)
        Me.ExportCustomNameButtonEdit.StyleController = Me.LayoutControl1
        Me.ExportCustomNameButtonEdit.TabIndex = 18
        '
        'Check_ImpuestosDetalles
        '
        Me.Check_ImpuestosDetalles.Location = New System.Drawing.Point(461, 436)
        Me.Check_ImpuestosDetalles.MenuManager = Me.RibbonControl
        Me.Check_ImpuestosDetalles.Name = "Check_ImpuestosDetalles"
        Me.Check_ImpuestosDetalles.Properties.Caption = "Mostrar Impuestos con Detalles"
        Me.Check_ImpuestosDetalles.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style5
        Me.Check_ImpuestosDetalles.Size = New System.Drawing.Size(257, 20)
        Me.Check_ImpuestosDetalles.StyleController = Me.LayoutControl1
        Me.Check_ImpuestosDetalles.TabIndex = 4
        '
        'Check_ImpuestosSum
        '
        Me.Check_ImpuestosSum.Location = New System.Drawing.Point(260, 436)
        Me.Check_ImpuestosSum.MenuManager = Me.RibbonControl
        Me.Check_ImpuestosSum.Name = "Check_ImpuestosSum"
        Me.Check_ImpuestosSum.Properties.Caption = "Mostrar Impuestos Sum"
        Me.Check_ImpuestosSum.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style5
        Me.Check_ImpuestosSum.Size = New System.Drawing.Size(197, 20)
        Me.Check_ImpuestosSum.StyleController = Me.LayoutControl1
        Me.Check_ImpuestosSum.TabIndex = 4
        '
        'Check_Impuestos
        '
        Me.Check_Impuestos.Location = New System.Drawing.Point(24, 436)
        Me.Check_Impuestos.MenuManager = Me.RibbonControl
        Me.Check_Impuestos.Name = "Check_Impuestos"
        Me.Check_Impuestos.Properties.Caption = "Mostrar Impuestos"
        Me.Check_Impuestos.Size = New System.Drawing.Size(232, 20)
        Me.Check_Impuestos.StyleController = Me.LayoutControl1
        Me.Check_Impuestos.TabIndex = 4
        '
        'GroupControl4
        '
        Me.GroupControl4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl4.Controls.Add(Me.ProdTrabajadorCheckEdit)
        Me.GroupControl4.Controls.Add(Me.ProdProveedorCheckEdit)
        Me.GroupControl4.Controls.Add(Me.ProductoCheckEdit)
        Me.GroupControl4.Controls.Add(Me.TrabajadorCheckEdit)
        Me.GroupControl4.Controls.Add(Me.ProveedorCheckEdit)
        Me.GroupControl4.Controls.Add(Me.ClienteCheckEdit)
        Me.GroupControl4.Location = New System.Drawing.Point(12, 472)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(718, 20)
        Me.GroupControl4.TabIndex = 17
        Me.GroupControl4.Text = "Importación Automática de:"
        '
        'ProdTrabajadorCheckEdit
        '
        Me.ProdTrabajadorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProdTrabajadorCheckEdit.Location = New System.Drawing.Point(598, 28)
        Me.ProdTrabajadorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProdTrabajadorCheckEdit.Name = "ProdTrabajadorCheckEdit"
        Me.ProdTrabajadorCheckEdit.Properties.Caption = "Producto Trabajador"
        Me.ProdTrabajadorCheckEdit.Size = New System.Drawing.Size(125, 20)
        Me.ProdTrabajadorCheckEdit.TabIndex = 11
        '
        'ProdProveedorCheckEdit
        '
        Me.ProdProveedorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProdProveedorCheckEdit.Location = New System.Drawing.Point(447, 28)
        Me.ProdProveedorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProdProveedorCheckEdit.Name = "ProdProveedorCheckEdit"
        Me.ProdProveedorCheckEdit.Properties.Caption = "Producto Proveedor"
        Me.ProdProveedorCheckEdit.Size = New System.Drawing.Size(123, 20)
        Me.ProdProveedorCheckEdit.TabIndex = 10
        '
        'ProductoCheckEdit
        '
        Me.ProductoCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProductoCheckEdit.Location = New System.Drawing.Point(334, 28)
        Me.ProductoCheckEdit.MenuManager = Me.RibbonControl
        Me.ProductoCheckEdit.Name = "ProductoCheckEdit"
        Me.ProductoCheckEdit.Properties.Caption = "Productos"
        Me.ProductoCheckEdit.Size = New System.Drawing.Size(75, 20)
        Me.ProductoCheckEdit.TabIndex = 9
        '
        'TrabajadorCheckEdit
        '
        Me.TrabajadorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TrabajadorCheckEdit.Location = New System.Drawing.Point(224, 28)
        Me.TrabajadorCheckEdit.MenuManager = Me.RibbonControl
        Me.TrabajadorCheckEdit.Name = "TrabajadorCheckEdit"
        Me.TrabajadorCheckEdit.Properties.Caption = "Trabajadores"
        Me.TrabajadorCheckEdit.Size = New System.Drawing.Size(75, 20)
        Me.TrabajadorCheckEdit.TabIndex = 8
        '
        'ProveedorCheckEdit
        '
        Me.ProveedorCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProveedorCheckEdit.Location = New System.Drawing.Point(106, 28)
        Me.ProveedorCheckEdit.MenuManager = Me.RibbonControl
        Me.ProveedorCheckEdit.Name = "ProveedorCheckEdit"
        Me.ProveedorCheckEdit.Properties.Caption = "Proveedores"
        Me.ProveedorCheckEdit.Size = New System.Drawing.Size(92, 20)
        Me.ProveedorCheckEdit.TabIndex = 7
        '
        'ClienteCheckEdit
        '
        Me.ClienteCheckEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ClienteCheckEdit.Location = New System.Drawing.Point(14, 28)
        Me.ClienteCheckEdit.MenuManager = Me.RibbonControl
        Me.ClienteCheckEdit.Name = "ClienteCheckEdit"
        Me.ClienteCheckEdit.Properties.Caption = "Clientes"
        Me.ClienteCheckEdit.Size = New System.Drawing.Size(75, 20)
        Me.ClienteCheckEdit.TabIndex = 6
        '
        'ImportSourceComboBoxEdit
        '
        Me.ImportSourceComboBoxEdit.Location = New System.Drawing.Point(206, 226)
        Me.ImportSourceComboBoxEdit.MenuManager = Me.RibbonControl
        Me.ImportSourceComboBoxEdit.Name = "ImportSourceComboBoxEdit"
        Me.ImportSourceComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImportSourceComboBoxEdit.Size = New System.Drawing.Size(512, 20)
        Me.ImportSourceComboBoxEdit.StyleController = Me.LayoutControl1
        Me.ImportSourceComboBoxEdit.TabIndex = 16
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.LayoutControl2)
        Me.GroupControl2.Location = New System.Drawing.Point(12, -24)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(718, 93)
        Me.GroupControl2.TabIndex = 9
        Me.GroupControl2.Text = "Zalrevik"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.txtIDProyEspirit)
        Me.LayoutControl2.Controls.Add(Me.chkImportarEspirit)
        Me.LayoutControl2.Controls.Add(Me.TipoFechaComboBoxEdit)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(2, 23)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup4
        Me.LayoutControl2.Size = New System.Drawing.Size(714, 68)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'txtIDProyEspirit
        '
        Me.txtIDProyEspirit.Location = New System.Drawing.Point(324, 36)
        Me.txtIDProyEspirit.MenuManager = Me.RibbonControl
        Me.txtIDProyEspirit.Name = "txtIDProyEspirit"
        Me.txtIDProyEspirit.Size = New System.Drawing.Size(378, 20)
        Me.txtIDProyEspirit.StyleController = Me.LayoutControl2
        Me.txtIDProyEspirit.TabIndex = 6
        '
        'chkImportarEspirit
        '
        Me.chkImportarEspirit.Location = New System.Drawing.Point(12, 36)
        Me.chkImportarEspirit.Name = "chkImportarEspirit"
        Me.chkImportarEspirit.Size = New System.Drawing.Size(189, 20)
        Me.chkImportarEspirit.TabIndex = 5
        Me.chkImportarEspirit.Text = "Activar Exportacion Espirit"
        Me.chkImportarEspirit.UseVisualStyleBackColor = True
        '
        'TipoFechaComboBoxEdit
        '
        Me.TipoFechaComboBoxEdit.Location = New System.Drawing.Point(131, 12)
        Me.TipoFechaComboBoxEdit.MenuManager = Me.RibbonControl
        Me.TipoFechaComboBoxEdit.Name = "TipoFechaComboBoxEdit"
        Me.TipoFechaComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TipoFechaComboBoxEdit.Properties.Items.AddRange(New Object() {"Fecha de Timbrado", "Fecha de Facturación"})
        Me.TipoFechaComboBoxEdit.Size = New System.Drawing.Size(571, 20)
        Me.TipoFechaComboBoxEdit.StyleController = Me.LayoutControl2
        Me.TipoFechaComboBoxEdit.TabIndex = 4
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.CustomizationFormText = "LayoutControlGroup4"
        Me.LayoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup4.GroupBordersVisible = False
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem7, Me.LayoutControlItem14, Me.LayoutControlItem15})
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(714, 68)
        Me.LayoutControlGroup4.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.TipoFechaComboBoxEdit
        Me.LayoutControlItem7.CustomizationFormText = "Tipo de Fecha:               "
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(694, 24)
        Me.LayoutControlItem7.Text = "Tipo de Fecha:               "
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(116, 13)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.chkImportarEspirit
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(193, 24)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.txtIDProyEspirit
        Me.LayoutControlItem15.CustomizationFormText = "ID Proyecto Espirit"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(193, 24)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(501, 24)
        Me.LayoutControlItem15.Text = "ID Proyecto Espirit"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(116, 13)
        '
        'CtaIvaXCobrarTextEdit
        '
        Me.CtaIvaXCobrarTextEdit.Location = New System.Drawing.Point(555, 367)
        Me.CtaIvaXCobrarTextEdit.MenuManager = Me.RibbonControl
        Me.CtaIvaXCobrarTextEdit.Name = "CtaIvaXCobrarTextEdit"
        Me.CtaIvaXCobrarTextEdit.Size = New System.Drawing.Size(163, 20)
        Me.CtaIvaXCobrarTextEdit.StyleController = Me.LayoutControl1
        Me.CtaIvaXCobrarTextEdit.TabIndex = 8
        '
        'CtaIvaXPagarTextEdit
        '
        Me.CtaIvaXPagarTextEdit.Location = New System.Drawing.Point(206, 367)
        Me.CtaIvaXPagarTextEdit.MenuManager = Me.RibbonControl
        Me.CtaIvaXPagarTextEdit.Name = "CtaIvaXPagarTextEdit"
        Me.CtaIvaXPagarTextEdit.Size = New System.Drawing.Size(163, 20)
        Me.CtaIvaXPagarTextEdit.StyleController = Me.LayoutControl1
        Me.CtaIvaXPagarTextEdit.TabIndex = 7
        '
        'ImportProcesedPathButtonEdit
        '
        Me.ImportProcesedPathButtonEdit.Location = New System.Drawing.Point(206, 178)
        Me.ImportProcesedPathButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportProcesedPathButtonEdit.Name = "ImportProcesedPathButtonEdit"
        Me.ImportProcesedPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportProcesedPathButtonEdit.Size = New System.Drawing.Size(512, 20)
        Me.ImportProcesedPathButtonEdit.StyleController = Me.LayoutControl1
        Me.ImportProcesedPathButtonEdit.TabIndex = 6
        '
        'ImportXmlPathButtonEdit
        '
        Me.ImportXmlPathButtonEdit.Location = New System.Drawing.Point(206, 106)
        Me.ImportXmlPathButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportXmlPathButtonEdit.Name = "ImportXmlPathButtonEdit"
        Me.ImportXmlPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportXmlPathButtonEdit.Size = New System.Drawing.Size(512, 20)
        Me.ImportXmlPathButtonEdit.StyleController = Me.LayoutControl1
        Me.ImportXmlPathButtonEdit.TabIndex = 5
        '
        'ImportErrorPathButtonEdit
        '
        Me.ImportErrorPathButtonEdit.Location = New System.Drawing.Point(206, 202)
        Me.ImportErrorPathButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportErrorPathButtonEdit.Name = "ImportErrorPathButtonEdit"
        Me.ImportErrorPathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportErrorPathButtonEdit.Size = New System.Drawing.Size(512, 20)
        Me.ImportErrorPathButtonEdit.StyleController = Me.LayoutControl1
        Me.ImportErrorPathButtonEdit.TabIndex = 4
        '
        'ImportXMLRecibidasTextEdit
        '
        Me.ImportXMLRecibidasTextEdit.Location = New System.Drawing.Point(206, 130)
        Me.ImportXMLRecibidasTextEdit.MenuManager = Me.RibbonControl
        Me.ImportXMLRecibidasTextEdit.Name = "ImportXMLRecibidasTextEdit"
        Me.ImportXMLRecibidasTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportXMLRecibidasTextEdit.Size = New System.Drawing.Size(512, 20)
        Me.ImportXMLRecibidasTextEdit.StyleController = Me.LayoutControl1
        Me.ImportXMLRecibidasTextEdit.TabIndex = 14
        '
        'ImportXMLRecibosTextEdit
        '
        Me.ImportXMLRecibosTextEdit.Location = New System.Drawing.Point(206, 154)
        Me.ImportXMLRecibosTextEdit.MenuManager = Me.RibbonControl
        Me.ImportXMLRecibosTextEdit.Name = "ImportXMLRecibosTextEdit"
        Me.ImportXMLRecibosTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ImportXMLRecibosTextEdit.Size = New System.Drawing.Size(512, 20)
        Me.ImportXMLRecibosTextEdit.StyleController = Me.LayoutControl1
        Me.ImportXMLRecibosTextEdit.TabIndex = 15
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Root"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6, Me.LayoutControlGroup2, Me.LayoutControlGroup8, Me.LayoutControlGroup3, Me.LayoutControlItem13, Me.LayoutControlGroup5})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(742, 609)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.GroupControl2
        Me.LayoutControlItem6.CustomizationFormText = "Zalrevik"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(722, 97)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "Cuentas Contables"
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.LayoutControlItem5})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 358)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(722, 69)
        Me.LayoutControlGroup2.Text = "Cuentas Contables"
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CtaIvaXPagarTextEdit
        Me.LayoutControlItem4.CustomizationFormText = "Cuenta IVA por Pagar"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(349, 24)
        Me.LayoutControlItem4.Text = "Cuenta IVA por Pagar"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.CtaIvaXCobrarTextEdit
        Me.LayoutControlItem5.CustomizationFormText = "Cuenta IVA por Cobrar"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(349, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(349, 24)
        Me.LayoutControlItem5.Text = "Cuenta IVA por Cobrar"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlGroup8
        '
        Me.LayoutControlGroup8.CustomizationFormText = "Impuestos"
        Me.LayoutControlGroup8.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10})
        Me.LayoutControlGroup8.Location = New System.Drawing.Point(0, 427)
        Me.LayoutControlGroup8.Name = "LayoutControlGroup8"
        Me.LayoutControlGroup8.Size = New System.Drawing.Size(722, 69)
        Me.LayoutControlGroup8.Text = "Impuestos"
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.Check_Impuestos
        Me.LayoutControlItem8.CustomizationFormText = "Mostrar impuestos"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(236, 24)
        Me.LayoutControlItem8.Text = "Mostrar impuestos"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.Check_ImpuestosSum
        Me.LayoutControlItem9.CustomizationFormText = "Mostrar impuestos sum"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(236, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(201, 24)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.Check_ImpuestosDetalles
        Me.LayoutControlItem10.CustomizationFormText = "Mostrar impuestos con detalles"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(437, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(261, 24)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "Opciones de Importación"
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem1, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.ImportSourceLayoutControlItem, Me.EmptySpaceItem1, Me.EmptySpaceItem2, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.EmptySpaceItem3, Me.LayoutControlItem19, Me.EmptySpaceItem4})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 97)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(722, 261)
        Me.LayoutControlGroup3.Text = "Opciones de Importación"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.ImportXmlPathButtonEdit
        Me.LayoutControlItem2.CustomizationFormText = "Directorio de importación:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(698, 24)
        Me.LayoutControlItem2.Text = "Directorio de importación (Emitidas):"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.ImportProcesedPathButtonEdit
        Me.LayoutControlItem3.CustomizationFormText = "Directorio de Procesado:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(698, 24)
        Me.LayoutControlItem3.Text = "Directorio de Procesado:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.ImportErrorPathButtonEdit
        Me.LayoutControlItem1.CustomizationFormText = "Directorio de Errores:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(698, 24)
        Me.LayoutControlItem1.Text = "Directorio de Errores:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.ImportXMLRecibidasTextEdit
        Me.LayoutControlItem11.CustomizationFormText = "Directorio de importación (Recibidas):"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(698, 24)
        Me.LayoutControlItem11.Text = "Directorio de importación (Recibidas):"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.ImportXMLRecibosTextEdit
        Me.LayoutControlItem12.CustomizationFormText = "Directorio de importación (Recibos):"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(698, 24)
        Me.LayoutControlItem12.Text = "Directorio de importación (Recibos):"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(179, 13)
        '
        'ImportSourceLayoutControlItem
        '
        Me.ImportSourceLayoutControlItem.Control = Me.ImportSourceComboBoxEdit
        Me.ImportSourceLayoutControlItem.CustomizationFormText = "Origen de importación"
        Me.ImportSourceLayoutControlItem.Location = New System.Drawing.Point(0, 120)
        Me.ImportSourceLayoutControlItem.Name = "ImportSourceLayoutControlItem"
        Me.ImportSourceLayoutControlItem.Size = New System.Drawing.Size(698, 24)
        Me.ImportSourceLayoutControlItem.Text = "Origen de importación:"
        Me.ImportSourceLayoutControlItem.TextSize = New System.Drawing.Size(179, 13)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(175, 168)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(175, 24)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(350, 168)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(348, 24)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.ChkEValidarEstatusSAT
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 168)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(175, 24)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.LayoutImportLookUpEdit
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 144)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(698, 24)
        Me.LayoutControlItem18.Text = "Layout de importación:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(179, 13)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.GroupControl4
        Me.LayoutControlItem13.CustomizationFormText = "Importación automática"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 496)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(286, 24)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(722, 24)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.CustomizationFormText = "Personalización"
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem16})
        Me.LayoutControlGroup5.Location = New System.Drawing.Point(0, 520)
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(722, 69)
        Me.LayoutControlGroup5.Text = "Personalización"
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.ExportCustomNameButtonEdit
        Me.LayoutControlItem16.CustomizationFormText = "Formato de nombres a exportar:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(698, 24)
        Me.LayoutControlItem16.Text = "Formato de nombres a exportar:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(179, 13)
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Save.png")
        '
        'XtraProgressControl1
        '
        Me.XtraProgressControl1.Location = New System.Drawing.Point(327, 229)
        Me.XtraProgressControl1.MaxValue = 100
        Me.XtraProgressControl1.MinValue = 0
        Me.XtraProgressControl1.Name = "XtraProgressControl1"
        Me.XtraProgressControl1.ShowPorcentage = False
        Me.XtraProgressControl1.Size = New System.Drawing.Size(126, 121)
        Me.XtraProgressControl1.Step = 0
        Me.XtraProgressControl1.TabIndex = 12
        Me.XtraProgressControl1.Value = 0
        Me.XtraProgressControl1.Visible = False
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.GroupControl1)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(780, 560)
        Me.XtraScrollableControl1.TabIndex = 1
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(350, 192)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(348, 24)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(175, 192)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(175, 24)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'EstadoDeCuentaCombustibleCheckEdit
        '
        Me.EstadoDeCuentaCombustibleCheckEdit.Location = New System.Drawing.Point(24, 298)
        Me.EstadoDeCuentaCombustibleCheckEdit.MenuManager = Me.RibbonControl
        Me.EstadoDeCuentaCombustibleCheckEdit.Name = "EstadoDeCuentaCombustibleCheckEdit"
        Me.EstadoDeCuentaCombustibleCheckEdit.Properties.Caption = "Estado De Cuenta Combustible"
        Me.EstadoDeCuentaCombustibleCheckEdit.Size = New System.Drawing.Size(171, 20)
        Me.EstadoDeCuentaCombustibleCheckEdit.StyleController = Me.LayoutControl1
        Me.EstadoDeCuentaCombustibleCheckEdit.TabIndex = 21
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.EstadoDeCuentaCombustibleCheckEdit
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 192)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(175, 24)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'xGDC140010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 725)
        Me.Controls.Add(Me.XtraProgressControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC140010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xGDC140010"
        Me.Text = "Configuración General"
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.XtraProgressControl1, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.LayoutImportLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkEValidarEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExportCustomNameButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Check_ImpuestosDetalles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Check_ImpuestosSum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Check_Impuestos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        CType(Me.ProdTrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProdProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrabajadorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProveedorCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClienteCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportSourceComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.txtIDProyEspirit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TipoFechaComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CtaIvaXCobrarTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CtaIvaXPagarTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportProcesedPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportXmlPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportErrorPathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportXMLRecibidasTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportXMLRecibosTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportSourceLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EstadoDeCuentaCombustibleCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ImportProcesedPathButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ImportXmlPathButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ImportErrorPathButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CtaIvaXCobrarTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CtaIvaXPagarTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TipoFechaComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents Check_ImpuestosDetalles As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Check_ImpuestosSum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Check_Impuestos As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImportXMLRecibidasTextEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ImportXMLRecibosTextEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImportSourceComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ImportSourceLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ProdTrabajadorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ProdProveedorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ProductoCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TrabajadorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ProveedorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ClienteCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkImportarEspirit As System.Windows.Forms.CheckBox
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtIDProyEspirit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup8 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ExportCustomNameButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ChkEValidarEstatusSAT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents LayoutImportLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EstadoDeCuentaCombustibleCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
End Class
