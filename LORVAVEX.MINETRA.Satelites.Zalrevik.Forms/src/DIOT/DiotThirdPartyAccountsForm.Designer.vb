Namespace DIOT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiotThirdPartyAccountsForm
    Inherits MINETRA.WinForms.eBookGeneralRibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DiotThirdPartyAccountsForm))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.RemoveAllSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AddAllSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CuentasProveedoresTreeList = New DevExpress.XtraTreeList.TreeList()
        Me.CuentaProveedorTreeListColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.DescripcionProveedorTreeListColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.CodigoAgrupadorTercerosTreeListColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.CuentasOrigenTreeList = New DevExpress.XtraTreeList.TreeList()
        Me.CuentaTreeListColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.DescripcionTreeListColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.CodigoAgrupadorTreeListColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.AddSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RemoveSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.AddAccountsBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CuentasProveedoresTreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CuentasOrigenTreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem, Me.AddAccountsBarButtonItem})
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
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
        Me.LayoutControl1.Controls.Add(Me.RemoveAllSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.AddAllSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.ComboBoxEdit1)
        Me.LayoutControl1.Controls.Add(Me.CuentasProveedoresTreeList)
        Me.LayoutControl1.Controls.Add(Me.CuentasOrigenTreeList)
        Me.LayoutControl1.Controls.Add(Me.AddSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.RemoveSimpleButton)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1215, 147, 650, 400))
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(798, 434)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'RemoveAllSimpleButton
        '
        Me.RemoveAllSimpleButton.ImageOptions.Image = CType(resources.GetObject("RemoveAllSimpleButton.ImageOptions.Image"), System.Drawing.Image)
        Me.RemoveAllSimpleButton.Location = New System.Drawing.Point(345, 272)
        Me.RemoveAllSimpleButton.Name = "RemoveAllSimpleButton"
        Me.RemoveAllSimpleButton.Size = New System.Drawing.Size(98, 22)
        Me.RemoveAllSimpleButton.StyleController = Me.LayoutControl1
        Me.RemoveAllSimpleButton.TabIndex = 14
        Me.RemoveAllSimpleButton.Text = "Quitar Todos"
        '
        'AddAllSimpleButton
        '
        Me.AddAllSimpleButton.ImageOptions.Image = CType(resources.GetObject("AddAllSimpleButton.ImageOptions.Image"), System.Drawing.Image)
        Me.AddAllSimpleButton.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.AddAllSimpleButton.Location = New System.Drawing.Point(345, 191)
        Me.AddAllSimpleButton.Name = "AddAllSimpleButton"
        Me.AddAllSimpleButton.Size = New System.Drawing.Size(98, 22)
        Me.AddAllSimpleButton.StyleController = Me.LayoutControl1
        Me.AddAllSimpleButton.TabIndex = 13
        Me.AddAllSimpleButton.Text = "Agregar Todos"
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.EditValue = "AuditaNet"
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(47, 12)
        Me.ComboBoxEdit1.MenuManager = Me.RibbonControl
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Properties.Items.AddRange(New Object() {"AuditaNet", "ContaNet"})
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(280, 20)
        Me.ComboBoxEdit1.StyleController = Me.LayoutControl1
        Me.ComboBoxEdit1.TabIndex = 12
        '
        'CuentasProveedoresTreeList
        '
        Me.CuentasProveedoresTreeList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.CuentaProveedorTreeListColumn, Me.DescripcionProveedorTreeListColumn, Me.CodigoAgrupadorTercerosTreeListColumn})
        Me.CuentasProveedoresTreeList.Location = New System.Drawing.Point(452, 47)
        Me.CuentasProveedoresTreeList.MenuManager = Me.RibbonControl
        Me.CuentasProveedoresTreeList.Name = "CuentasProveedoresTreeList"
        Me.CuentasProveedoresTreeList.BeginUnboundLoad()
        Me.CuentasProveedoresTreeList.AppendNode(New Object(2) {}, -1, 0, 0, -1, System.Windows.Forms.CheckState.Unchecked, DevExpress.XtraTreeList.NodeCheckBoxStyle.None, Nothing)
        Me.CuentasProveedoresTreeList.EndUnboundLoad()
        Me.CuentasProveedoresTreeList.OptionsView.RootCheckBoxStyle = DevExpress.XtraTreeList.NodeCheckBoxStyle.Check
        Me.CuentasProveedoresTreeList.Size = New System.Drawing.Size(334, 375)
        Me.CuentasProveedoresTreeList.TabIndex = 11
        '
        'CuentaProveedorTreeListColumn
        '
        Me.CuentaProveedorTreeListColumn.Caption = "Cuenta"
        Me.CuentaProveedorTreeListColumn.FieldName = "NumeroCuenta"
        Me.CuentaProveedorTreeListColumn.Name = "CuentaProveedorTreeListColumn"
        Me.CuentaProveedorTreeListColumn.Visible = True
        Me.CuentaProveedorTreeListColumn.VisibleIndex = 0
        '
        'DescripcionProveedorTreeListColumn
        '
        Me.DescripcionProveedorTreeListColumn.Caption = "Descripción"
        Me.DescripcionProveedorTreeListColumn.FieldName = "Descripcion"
        Me.DescripcionProveedorTreeListColumn.Name = "DescripcionProveedorTreeListColumn"
        Me.DescripcionProveedorTreeListColumn.Visible = True
        Me.DescripcionProveedorTreeListColumn.VisibleIndex = 1
        '
        'CodigoAgrupadorTercerosTreeListColumn
        '
        Me.CodigoAgrupadorTercerosTreeListColumn.Caption = "Codigo Agrupador"
        Me.CodigoAgrupadorTercerosTreeListColumn.FieldName = "CodigoAgrupador"
        Me.CodigoAgrupadorTercerosTreeListColumn.Name = "CodigoAgrupadorTercerosTreeListColumn"
        Me.CodigoAgrupadorTercerosTreeListColumn.Visible = True
        Me.CodigoAgrupadorTercerosTreeListColumn.VisibleIndex = 2
        '
        'CuentasOrigenTreeList
        '
        Me.CuentasOrigenTreeList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.CuentaTreeListColumn, Me.DescripcionTreeListColumn, Me.CodigoAgrupadorTreeListColumn})
        Me.CuentasOrigenTreeList.KeyFieldName = "Cuenta"
        Me.CuentasOrigenTreeList.Location = New System.Drawing.Point(12, 47)
        Me.CuentasOrigenTreeList.MenuManager = Me.RibbonControl
        Me.CuentasOrigenTreeList.Name = "CuentasOrigenTreeList"
        Me.CuentasOrigenTreeList.BeginUnboundLoad()
        Me.CuentasOrigenTreeList.AppendNode(New Object(2) {}, -1, 0, 0, -1, System.Windows.Forms.CheckState.Unchecked, DevExpress.XtraTreeList.NodeCheckBoxStyle.None, Nothing)
        Me.CuentasOrigenTreeList.EndUnboundLoad()
        Me.CuentasOrigenTreeList.OptionsSelection.MultiSelect = True
        Me.CuentasOrigenTreeList.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.CuentasOrigenTreeList.ParentFieldName = "Nivel"
        Me.CuentasOrigenTreeList.Size = New System.Drawing.Size(324, 375)
        Me.CuentasOrigenTreeList.TabIndex = 10
        '
        'CuentaTreeListColumn
        '
        Me.CuentaTreeListColumn.Caption = "Numero de Cuenta"
        Me.CuentaTreeListColumn.FieldName = "NumeroCuenta"
        Me.CuentaTreeListColumn.Name = "CuentaTreeListColumn"
        Me.CuentaTreeListColumn.Visible = True
        Me.CuentaTreeListColumn.VisibleIndex = 0
        '
        'DescripcionTreeListColumn
        '
        Me.DescripcionTreeListColumn.Caption = "Descripción"
        Me.DescripcionTreeListColumn.FieldName = "Descripcion"
        Me.DescripcionTreeListColumn.Name = "DescripcionTreeListColumn"
        Me.DescripcionTreeListColumn.Visible = True
        Me.DescripcionTreeListColumn.VisibleIndex = 1
        '
        'CodigoAgrupadorTreeListColumn
        '
        Me.CodigoAgrupadorTreeListColumn.Caption = "Codigo Agrupador"
        Me.CodigoAgrupadorTreeListColumn.FieldName = "CodigoAgrupador"
        Me.CodigoAgrupadorTreeListColumn.Name = "CodigoAgrupadorTreeListColumn"
        Me.CodigoAgrupadorTreeListColumn.Visible = True
        Me.CodigoAgrupadorTreeListColumn.VisibleIndex = 2
        '
        'AddSimpleButton
        '
        Me.AddSimpleButton.ImageOptions.Image = CType(resources.GetObject("AddSimpleButton.ImageOptions.Image"), System.Drawing.Image)
        Me.AddSimpleButton.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.AddSimpleButton.Location = New System.Drawing.Point(343, 155)
        Me.AddSimpleButton.Name = "AddSimpleButton"
        Me.AddSimpleButton.Padding = New System.Windows.Forms.Padding(1)
        Me.AddSimpleButton.Size = New System.Drawing.Size(102, 24)
        Me.AddSimpleButton.StyleController = Me.LayoutControl1
        Me.AddSimpleButton.TabIndex = 7
        Me.AddSimpleButton.Text = "Agregar"
        '
        'RemoveSimpleButton
        '
        Me.RemoveSimpleButton.ImageOptions.Image = CType(resources.GetObject("RemoveSimpleButton.ImageOptions.Image"), System.Drawing.Image)
        Me.RemoveSimpleButton.Location = New System.Drawing.Point(343, 238)
        Me.RemoveSimpleButton.Name = "RemoveSimpleButton"
        Me.RemoveSimpleButton.Size = New System.Drawing.Size(102, 22)
        Me.RemoveSimpleButton.StyleController = Me.LayoutControl1
        Me.RemoveSimpleButton.TabIndex = 6
        Me.RemoveSimpleButton.Text = "Quitar"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem4, Me.EmptySpaceItem2, Me.LayoutControlItem5, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.EmptySpaceItem3, Me.SimpleSeparator2, Me.EmptySpaceItem1, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.EmptySpaceItem4})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(798, 434)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.RemoveSimpleButton
        Me.LayoutControlItem3.Location = New System.Drawing.Point(328, 223)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem3.Size = New System.Drawing.Size(112, 32)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.AddSimpleButton
        Me.LayoutControlItem4.Location = New System.Drawing.Point(328, 140)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem4.Size = New System.Drawing.Size(112, 34)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(328, 291)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(112, 123)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.CuentasOrigenTreeList
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 35)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(328, 379)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CuentasProveedoresTreeList
        Me.LayoutControlItem1.Location = New System.Drawing.Point(440, 35)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(338, 379)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.ComboBoxEdit1
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(319, 24)
        Me.LayoutControlItem2.Text = "Origen"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(32, 13)
        Me.LayoutControlItem2.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(319, 0)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(459, 24)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.Location = New System.Drawing.Point(0, 24)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 10, 10)
        Me.SimpleSeparator2.Size = New System.Drawing.Size(778, 11)
        Me.SimpleSeparator2.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 5, 5)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(328, 35)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(112, 105)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.AddAllSimpleButton
        Me.LayoutControlItem6.Location = New System.Drawing.Point(328, 174)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(112, 36)
        Me.LayoutControlItem6.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.RemoveAllSimpleButton
        Me.LayoutControlItem7.Location = New System.Drawing.Point(328, 255)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(112, 36)
        Me.LayoutControlItem7.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(328, 210)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(112, 13)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "General"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "General"
        '
        'SaveBarButtonItem
        '
        Me.SaveBarButtonItem.Caption = "Guardar"
        Me.SaveBarButtonItem.Id = 9
        Me.SaveBarButtonItem.ImageOptions.Image = CType(resources.GetObject("SaveBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.SaveBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("SaveBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.AddAccountsBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Herramientas"
        '
        'AddAccountsBarButtonItem
        '
        Me.AddAccountsBarButtonItem.Caption = "Agregar Cuentas IVA"
        Me.AddAccountsBarButtonItem.Id = 10
        Me.AddAccountsBarButtonItem.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.AddAccountsBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.AddAccountsBarButtonItem.Name = "AddAccountsBarButtonItem"
        '
        'DiotThirdPartyAccountsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 599)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC480010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "DiotThirdPartyAccountsForm"
        Me.Text = "Cuentas Para Operaciones Con Terceros"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CuentasProveedoresTreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CuentasOrigenTreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CuentasProveedoresTreeList As DevExpress.XtraTreeList.TreeList
    Friend WithEvents CuentasOrigenTreeList As DevExpress.XtraTreeList.TreeList
    Friend WithEvents AddSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RemoveSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleSeparator2 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CuentaTreeListColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents DescripcionTreeListColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents CuentaProveedorTreeListColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents DescripcionProveedorTreeListColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RemoveAllSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddAllSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CodigoAgrupadorTercerosTreeListColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents CodigoAgrupadorTreeListColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents AddAccountsBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
End Class
End Namespace
