<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xGDC250010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC250010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportGrid2Control1 = New DevExpress.XtraGrid.GridControl()
        Me.ImportGrid1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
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
        Me.PolizaGeneradaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CanceladoContabilizadoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RPTRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.IsCancelledRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.MonthComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.SearchSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AnioSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportGrid2Control1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportGrid1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AgrupacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(780, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.MonthComboBoxEdit)
        Me.ClientPanel.Controls.Add(Me.LabelControl2)
        Me.ClientPanel.Controls.Add(Me.LabelControl1)
        Me.ClientPanel.Controls.Add(Me.SearchSimpleButton)
        Me.ClientPanel.Controls.Add(Me.AnioSpinEdit)
        Me.ClientPanel.Controls.Add(Me.ImportGrid2Control1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 417)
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
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Contabilizar"
        Me.BarButtonItem1.Id = 9
        Me.BarButtonItem1.LargeImageIndex = 0
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'ImportGrid2Control1
        '
        Me.ImportGrid2Control1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImportGrid2Control1.Location = New System.Drawing.Point(3, 33)
        Me.ImportGrid2Control1.MainView = Me.ImportGrid1View
        Me.ImportGrid2Control1.MenuManager = Me.RibbonControl
        Me.ImportGrid2Control1.Name = "ImportGrid2Control1"
        Me.ImportGrid2Control1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.AgrupacionRepositoryItemLookUpEdit, Me.RPTRepositoryItemLookUpEdit, Me.IsCancelledRepositoryItemCheckEdit, Me.RepositoryItemMemoEdit1, Me.IsValidRepositoryItemCheckEdit})
        Me.ImportGrid2Control1.Size = New System.Drawing.Size(774, 381)
        Me.ImportGrid2Control1.TabIndex = 16
        Me.ImportGrid2Control1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ImportGrid1View})
        '
        'ImportGrid1View
        '
        Me.ImportGrid1View.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IdGridColumn, Me.OrigenGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.FechaTimbradoGridColumn, Me.RFCEmisorGridColumn, Me.RFCReceptorGridColumn, Me.TotalGridColumn, Me.AgrupacionGridColumn, Me.TipoComprobanteGridColumn, Me.RazonSocialEmisorGridColumn, Me.RazonSocialReceptorGridColumn, Me.UUIDGridColumn, Me.SubTotalGridColumn, Me.IvaGridColumn, Me.PolizaGeneradaGridColumn, Me.CanceladoContabilizadoGridColumn})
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
        Me.IdGridColumn.Width = 83
        '
        'OrigenGridColumn
        '
        Me.OrigenGridColumn.Caption = "Origen"
        Me.OrigenGridColumn.FieldName = "Origen"
        Me.OrigenGridColumn.Name = "OrigenGridColumn"
        Me.OrigenGridColumn.OptionsColumn.ReadOnly = True
        Me.OrigenGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
        Me.OrigenGridColumn.Visible = True
        Me.OrigenGridColumn.VisibleIndex = 0
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.OptionsColumn.ReadOnly = True
        Me.SerieGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 1
        Me.SerieGridColumn.Width = 81
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.OptionsColumn.ReadOnly = True
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 2
        Me.FolioGridColumn.Width = 74
        '
        'FechaTimbradoGridColumn
        '
        Me.FechaTimbradoGridColumn.Caption = "Fecha Timbrado"
        Me.FechaTimbradoGridColumn.FieldName = "FechaTimbrado"
        Me.FechaTimbradoGridColumn.Name = "FechaTimbradoGridColumn"
        Me.FechaTimbradoGridColumn.OptionsColumn.ReadOnly = True
        Me.FechaTimbradoGridColumn.Visible = True
        Me.FechaTimbradoGridColumn.VisibleIndex = 3
        Me.FechaTimbradoGridColumn.Width = 74
        '
        'RFCEmisorGridColumn
        '
        Me.RFCEmisorGridColumn.Caption = "RFC Emisor"
        Me.RFCEmisorGridColumn.FieldName = "RFCEmisor"
        Me.RFCEmisorGridColumn.Name = "RFCEmisorGridColumn"
        Me.RFCEmisorGridColumn.OptionsColumn.ReadOnly = True
        Me.RFCEmisorGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
        Me.RFCEmisorGridColumn.Visible = True
        Me.RFCEmisorGridColumn.VisibleIndex = 4
        Me.RFCEmisorGridColumn.Width = 74
        '
        'RFCReceptorGridColumn
        '
        Me.RFCReceptorGridColumn.Caption = "RFC Receptor"
        Me.RFCReceptorGridColumn.FieldName = "RFCReceptor"
        Me.RFCReceptorGridColumn.Name = "RFCReceptorGridColumn"
        Me.RFCReceptorGridColumn.OptionsColumn.ReadOnly = True
        Me.RFCReceptorGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
        Me.RFCReceptorGridColumn.Visible = True
        Me.RFCReceptorGridColumn.VisibleIndex = 6
        Me.RFCReceptorGridColumn.Width = 74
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
        Me.TotalGridColumn.VisibleIndex = 9
        Me.TotalGridColumn.Width = 76
        '
        'AgrupacionGridColumn
        '
        Me.AgrupacionGridColumn.Caption = "Agrupación"
        Me.AgrupacionGridColumn.ColumnEdit = Me.AgrupacionRepositoryItemLookUpEdit
        Me.AgrupacionGridColumn.FieldName = "AgrupacionId"
        Me.AgrupacionGridColumn.Name = "AgrupacionGridColumn"
        Me.AgrupacionGridColumn.OptionsColumn.AllowEdit = False
        Me.AgrupacionGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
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
        Me.TipoComprobanteGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
        Me.TipoComprobanteGridColumn.Visible = True
        Me.TipoComprobanteGridColumn.VisibleIndex = 0
        '
        'RazonSocialEmisorGridColumn
        '
        Me.RazonSocialEmisorGridColumn.Caption = "Razon Social Emisor"
        Me.RazonSocialEmisorGridColumn.FieldName = "RazonSocialEmisor"
        Me.RazonSocialEmisorGridColumn.Name = "RazonSocialEmisorGridColumn"
        Me.RazonSocialEmisorGridColumn.Visible = True
        Me.RazonSocialEmisorGridColumn.VisibleIndex = 5
        Me.RazonSocialEmisorGridColumn.Width = 72
        '
        'RazonSocialReceptorGridColumn
        '
        Me.RazonSocialReceptorGridColumn.Caption = "Razon Social Receptor"
        Me.RazonSocialReceptorGridColumn.FieldName = "RazonSocialReceptor"
        Me.RazonSocialReceptorGridColumn.Name = "RazonSocialReceptorGridColumn"
        Me.RazonSocialReceptorGridColumn.OptionsColumn.AllowEdit = False
        Me.RazonSocialReceptorGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
        Me.RazonSocialReceptorGridColumn.Visible = True
        Me.RazonSocialReceptorGridColumn.VisibleIndex = 7
        Me.RazonSocialReceptorGridColumn.Width = 74
        '
        'UUIDGridColumn
        '
        Me.UUIDGridColumn.Caption = "UUID"
        Me.UUIDGridColumn.FieldName = "uuid"
        Me.UUIDGridColumn.Name = "UUIDGridColumn"
        Me.UUIDGridColumn.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Like
        Me.UUIDGridColumn.Visible = True
        Me.UUIDGridColumn.VisibleIndex = 8
        Me.UUIDGridColumn.Width = 74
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
        'PolizaGeneradaGridColumn
        '
        Me.PolizaGeneradaGridColumn.Caption = "PolizaGenerada"
        Me.PolizaGeneradaGridColumn.ColumnEdit = Me.IsValidRepositoryItemCheckEdit
        Me.PolizaGeneradaGridColumn.FieldName = "PolizaGenerada"
        Me.PolizaGeneradaGridColumn.Name = "PolizaGeneradaGridColumn"
        Me.PolizaGeneradaGridColumn.Visible = True
        Me.PolizaGeneradaGridColumn.VisibleIndex = 10
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        Me.IsValidRepositoryItemCheckEdit.PictureChecked = My.Resources.Resources.Symbol_Check
        Me.IsValidRepositoryItemCheckEdit.PictureUnchecked = My.Resources.Resources.Symbol_Delete_12x12
        '
        'CanceladoContabilizadoGridColumn
        '
        Me.CanceladoContabilizadoGridColumn.Caption = "CanceladoContabilizado"
        Me.CanceladoContabilizadoGridColumn.ColumnEdit = Me.IsValidRepositoryItemCheckEdit
        Me.CanceladoContabilizadoGridColumn.FieldName = "CanceladoContabilizado"
        Me.CanceladoContabilizadoGridColumn.Name = "CanceladoContabilizadoGridColumn"
        Me.CanceladoContabilizadoGridColumn.Visible = True
        Me.CanceladoContabilizadoGridColumn.VisibleIndex = 11
        '
        'RPTRepositoryItemLookUpEdit
        '
        Me.RPTRepositoryItemLookUpEdit.Name = "RPTRepositoryItemLookUpEdit"
        '
        'IsCancelledRepositoryItemCheckEdit
        '
        Me.IsCancelledRepositoryItemCheckEdit.AutoHeight = False
        Me.IsCancelledRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.IsCancelledRepositoryItemCheckEdit.Name = "IsCancelledRepositoryItemCheckEdit"
        Me.IsCancelledRepositoryItemCheckEdit.PictureChecked = My.Resources.Resources.Symbol_Delete_12x12
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'MonthComboBoxEdit
        '
        Me.MonthComboBoxEdit.Location = New System.Drawing.Point(197, 7)
        Me.MonthComboBoxEdit.MenuManager = Me.RibbonControl
        Me.MonthComboBoxEdit.Name = "MonthComboBoxEdit"
        Me.MonthComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MonthComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MonthComboBoxEdit.Size = New System.Drawing.Size(100, 20)
        Me.MonthComboBoxEdit.TabIndex = 21
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(168, 10)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(23, 13)
        Me.LabelControl2.TabIndex = 20
        Me.LabelControl2.Text = "Mes:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(14, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(23, 13)
        Me.LabelControl1.TabIndex = 19
        Me.LabelControl1.Text = "Año:"
        '
        'SearchSimpleButton
        '
        Me.SearchSimpleButton.Location = New System.Drawing.Point(323, 6)
        Me.SearchSimpleButton.Name = "SearchSimpleButton"
        Me.SearchSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.SearchSimpleButton.TabIndex = 18
        Me.SearchSimpleButton.Text = "Buscar"
        '
        'AnioSpinEdit
        '
        Me.AnioSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.AnioSpinEdit.Location = New System.Drawing.Point(46, 7)
        Me.AnioSpinEdit.MenuManager = Me.RibbonControl
        Me.AnioSpinEdit.Name = "AnioSpinEdit"
        Me.AnioSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.AnioSpinEdit.Properties.DisplayFormat.FormatString = "{0:F0}"
        Me.AnioSpinEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AnioSpinEdit.Properties.IsFloatValue = False
        Me.AnioSpinEdit.Properties.Mask.EditMask = "F00"
        Me.AnioSpinEdit.Size = New System.Drawing.Size(100, 20)
        Me.AnioSpinEdit.TabIndex = 17
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "1420594929_Go.png")
        '
        'xGDC250010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 579)
        Me.Name = "xGDC250010"
        Me.Text = "Comprobantes no contabilizadas"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportGrid2Control1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportGrid1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AgrupacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RPTRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnioSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportGrid2Control1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents ImportGrid1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents IdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaTimbradoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AgrupacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AgrupacionRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents TipoComprobanteGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SubTotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IvaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsValidRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RPTRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents IsCancelledRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents MonthComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SearchSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AnioSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents PolizaGeneradaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CanceladoContabilizadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
End Class
