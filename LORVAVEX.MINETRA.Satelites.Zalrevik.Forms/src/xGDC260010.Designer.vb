<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC260010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC260010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.VisualizarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VerXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ExportarXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportarPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ShowCancelledBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BuscarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VistaPreviaBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportarExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReenviarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ImprimirPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TypeDateRadioGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.SearchSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.MesComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.AnioTimeEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NominasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.NominasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TypeDateRadioGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MesComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnioTimeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NominasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NominasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        '
        'RibbonControl.ExpandCollapseItem
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.VisualizarButtonItem, Me.ReenviarBarButtonItem, Me.CancelarBarButtonItem, Me.VerXMLBarButtonItem, Me.ExportarXMLBarButtonItem, Me.ExportarPDFBarButtonItem, Me.ImprimirPDFBarButtonItem, Me.BuscarBarButtonItem, Me.VistaPreviaBarButtonItem, Me.ExportarExcelBarButtonItem, Me.ShowCancelledBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImage
        Me.RibbonControl.MaxItemId = 20
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(941, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.NominasGridControl)
        Me.ClientPanel.Controls.Add(Me.PanelControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(941, 451)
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
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.RibbonPageGroup3})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Recibos de nómina"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.VisualizarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.VerXMLBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "General"
        '
        'VisualizarButtonItem
        '
        Me.VisualizarButtonItem.Caption = "Visualizar"
        Me.VisualizarButtonItem.Id = 9
        Me.VisualizarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.VisualizarButtonItem.Name = "VisualizarButtonItem"
        Me.VisualizarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'VerXMLBarButtonItem
        '
        Me.VerXMLBarButtonItem.Caption = "Ver XML"
        Me.VerXMLBarButtonItem.Id = 12
        Me.VerXMLBarButtonItem.ImageOptions.LargeImageIndex = 6
        Me.VerXMLBarButtonItem.Name = "VerXMLBarButtonItem"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportarXMLBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportarPDFBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Opciones"
        '
        'ExportarXMLBarButtonItem
        '
        Me.ExportarXMLBarButtonItem.Caption = "Exportar XML"
        Me.ExportarXMLBarButtonItem.Id = 13
        Me.ExportarXMLBarButtonItem.ImageOptions.LargeImageIndex = 9
        Me.ExportarXMLBarButtonItem.Name = "ExportarXMLBarButtonItem"
        Me.ExportarXMLBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ExportarPDFBarButtonItem
        '
        Me.ExportarPDFBarButtonItem.Caption = "Exportar PDF"
        Me.ExportarPDFBarButtonItem.Id = 14
        Me.ExportarPDFBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.ExportarPDFBarButtonItem.Name = "ExportarPDFBarButtonItem"
        Me.ExportarPDFBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ShowCancelledBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BuscarBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.VistaPreviaBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ExportarExcelBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Herramientas"
        '
        'ShowCancelledBarButtonItem
        '
        Me.ShowCancelledBarButtonItem.Caption = "Mostrar Cancelados"
        Me.ShowCancelledBarButtonItem.Id = 19
        Me.ShowCancelledBarButtonItem.ImageOptions.LargeImageIndex = 29
        Me.ShowCancelledBarButtonItem.Name = "ShowCancelledBarButtonItem"
        Me.ShowCancelledBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BuscarBarButtonItem
        '
        Me.BuscarBarButtonItem.Caption = "Buscar"
        Me.BuscarBarButtonItem.Id = 16
        Me.BuscarBarButtonItem.ImageOptions.LargeImageIndex = 23
        Me.BuscarBarButtonItem.Name = "BuscarBarButtonItem"
        '
        'VistaPreviaBarButtonItem
        '
        Me.VistaPreviaBarButtonItem.Caption = "Vista previa"
        Me.VistaPreviaBarButtonItem.Id = 17
        Me.VistaPreviaBarButtonItem.Name = "VistaPreviaBarButtonItem"
        '
        'ExportarExcelBarButtonItem
        '
        Me.ExportarExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExportarExcelBarButtonItem.Id = 18
        Me.ExportarExcelBarButtonItem.Name = "ExportarExcelBarButtonItem"
        '
        'ReenviarBarButtonItem
        '
        Me.ReenviarBarButtonItem.Caption = "Reenviar"
        Me.ReenviarBarButtonItem.Id = 10
        Me.ReenviarBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.ReenviarBarButtonItem.Name = "ReenviarBarButtonItem"
        Me.ReenviarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'CancelarBarButtonItem
        '
        Me.CancelarBarButtonItem.Caption = "Cancelar"
        Me.CancelarBarButtonItem.Id = 11
        Me.CancelarBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.CancelarBarButtonItem.Name = "CancelarBarButtonItem"
        Me.CancelarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ImprimirPDFBarButtonItem
        '
        Me.ImprimirPDFBarButtonItem.Caption = "Imprimir PDF"
        Me.ImprimirPDFBarButtonItem.Id = 15
        Me.ImprimirPDFBarButtonItem.Name = "ImprimirPDFBarButtonItem"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TypeDateRadioGroup)
        Me.PanelControl1.Controls.Add(Me.SearchSimpleButton)
        Me.PanelControl1.Controls.Add(Me.MesComboBoxEdit)
        Me.PanelControl1.Controls.Add(Me.AnioTimeEdit)
        Me.PanelControl1.Controls.Add(Me.Label2)
        Me.PanelControl1.Controls.Add(Me.Label1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(941, 28)
        Me.PanelControl1.TabIndex = 0
        '
        'TypeDateRadioGroup
        '
        Me.TypeDateRadioGroup.EditValue = CType(1S, Short)
        Me.TypeDateRadioGroup.Location = New System.Drawing.Point(271, 2)
        Me.TypeDateRadioGroup.MenuManager = Me.RibbonControl
        Me.TypeDateRadioGroup.Name = "TypeDateRadioGroup"
        Me.TypeDateRadioGroup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.TypeDateRadioGroup.Properties.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.TypeDateRadioGroup.Properties.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.TypeDateRadioGroup.Properties.Appearance.Options.UseBackColor = True
        Me.TypeDateRadioGroup.Properties.Appearance.Options.UseBorderColor = True
        Me.TypeDateRadioGroup.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TypeDateRadioGroup.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.TypeDateRadioGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1S, Short), "Fecha Pago"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(2S, Short), "Fecha Facturación")})
        Me.TypeDateRadioGroup.Size = New System.Drawing.Size(237, 23)
        Me.TypeDateRadioGroup.TabIndex = 7
        '
        'SearchSimpleButton
        '
        Me.SearchSimpleButton.Location = New System.Drawing.Point(514, 2)
        Me.SearchSimpleButton.Name = "SearchSimpleButton"
        Me.SearchSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.SearchSimpleButton.TabIndex = 6
        Me.SearchSimpleButton.Text = "Buscar"
        '
        'MesComboBoxEdit
        '
        Me.MesComboBoxEdit.EditValue = "Enero"
        Me.MesComboBoxEdit.Location = New System.Drawing.Point(165, 4)
        Me.MesComboBoxEdit.MenuManager = Me.RibbonControl
        Me.MesComboBoxEdit.Name = "MesComboBoxEdit"
        Me.MesComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MesComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MesComboBoxEdit.Size = New System.Drawing.Size(100, 20)
        Me.MesComboBoxEdit.TabIndex = 5
        '
        'AnioTimeEdit
        '
        Me.AnioTimeEdit.EditValue = New Date(2018, 2, 22, 0, 0, 0, 0)
        Me.AnioTimeEdit.Location = New System.Drawing.Point(43, 4)
        Me.AnioTimeEdit.MenuManager = Me.RibbonControl
        Me.AnioTimeEdit.Name = "AnioTimeEdit"
        Me.AnioTimeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.AnioTimeEdit.Properties.Mask.EditMask = "yyyy"
        Me.AnioTimeEdit.Size = New System.Drawing.Size(67, 20)
        Me.AnioTimeEdit.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(129, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Mes:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Año:"
        '
        'NominasGridControl
        '
        Me.NominasGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NominasGridControl.Location = New System.Drawing.Point(0, 28)
        Me.NominasGridControl.MainView = Me.NominasGridView
        Me.NominasGridControl.MenuManager = Me.RibbonControl
        Me.NominasGridControl.Name = "NominasGridControl"
        Me.NominasGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.NominasGridControl.Size = New System.Drawing.Size(941, 423)
        Me.NominasGridControl.TabIndex = 1
        Me.NominasGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.NominasGridView})
        '
        'NominasGridView
        '
        Me.NominasGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn11, Me.GridColumn10, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn12, Me.GridColumn13, Me.GridColumn1, Me.GridColumn2, Me.GridColumn14})
        Me.NominasGridView.GridControl = Me.NominasGridControl
        Me.NominasGridView.GroupCount = 3
        Me.NominasGridView.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", Me.GridColumn9, "{0:C2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "RFC", Me.GridColumn4, "Recibos: {0}")})
        Me.NominasGridView.Name = "NominasGridView"
        Me.NominasGridView.OptionsBehavior.Editable = False
        Me.NominasGridView.OptionsBehavior.ReadOnly = True
        Me.NominasGridView.OptionsPrint.AutoWidth = False
        Me.NominasGridView.OptionsView.ColumnAutoWidth = False
        Me.NominasGridView.OptionsView.ShowFooter = True
        Me.NominasGridView.OptionsView.ShowViewCaption = True
        Me.NominasGridView.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumn1, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumn2, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumn3, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.NominasGridView.ViewCaption = " "
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = "Departamento"
        Me.GridColumn11.FieldName = "Departamento"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 0
        Me.GridColumn11.Width = 83
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "Num. Empleado"
        Me.GridColumn10.FieldName = "NumEmpleado"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 1
        Me.GridColumn10.Width = 83
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Fecha de pago"
        Me.GridColumn3.FieldName = "FechaPago"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "RFC"
        Me.GridColumn4.FieldName = "RFCReceptor"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 2
        Me.GridColumn4.Width = 83
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Empleado"
        Me.GridColumn5.FieldName = "RazonSocialReceptor"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 3
        Me.GridColumn5.Width = 83
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Serie"
        Me.GridColumn6.FieldName = "Serie"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 4
        Me.GridColumn6.Width = 83
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Folio"
        Me.GridColumn7.FieldName = "Folio"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 5
        Me.GridColumn7.Width = 83
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "UUID"
        Me.GridColumn8.FieldName = "UUID"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 6
        Me.GridColumn8.Width = 83
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Total"
        Me.GridColumn9.DisplayFormat.FormatString = "C2"
        Me.GridColumn9.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn9.FieldName = "Total"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C2}")})
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 7
        '
        'GridColumn12
        '
        Me.GridColumn12.Caption = "Fecha de facturación"
        Me.GridColumn12.FieldName = "FechaFacturacion"
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 8
        '
        'GridColumn13
        '
        Me.GridColumn13.Caption = "Fecha de timbrado"
        Me.GridColumn13.FieldName = "FechaTimbrado"
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.Visible = True
        Me.GridColumn13.VisibleIndex = 9
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Tipo de nómina"
        Me.GridColumn1.FieldName = "TipoNomina"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Periodicidad de pago"
        Me.GridColumn2.FieldName = "PeriodicidadPago"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 0
        '
        'GridColumn14
        '
        Me.GridColumn14.Caption = "Cancelado"
        Me.GridColumn14.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.GridColumn14.FieldName = "Cancelado"
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.Visible = True
        Me.GridColumn14.VisibleIndex = 10
        Me.GridColumn14.Width = 83
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'LargeImage
        '
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Documents Search_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Delete_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Mail Send Recieve 2_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "SpreadSheet Progress_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Symbol Check_32x32.png")
        Me.LargeImage.Images.SetKeyName(5, "Symbol Up 2.png")
        Me.LargeImage.Images.SetKeyName(6, "XML Data 1_32x32.png")
        Me.LargeImage.Images.SetKeyName(7, "Copy.png")
        Me.LargeImage.Images.SetKeyName(8, "Table Row Add Before.png")
        Me.LargeImage.Images.SetKeyName(9, "iconoxml.jpg")
        Me.LargeImage.Images.SetKeyName(10, "exit_32_hot.png")
        Me.LargeImage.Images.SetKeyName(11, "Help.png")
        Me.LargeImage.Images.SetKeyName(12, "Printing-and-Publishing.png")
        Me.LargeImage.Images.SetKeyName(13, "Filter.png")
        Me.LargeImage.Images.SetKeyName(14, "Printer 2.png")
        Me.LargeImage.Images.SetKeyName(15, "1373486328_Microsoft Office 2007 Word.png")
        Me.LargeImage.Images.SetKeyName(16, "Calender New.png")
        Me.LargeImage.Images.SetKeyName(17, "Excel.png")
        Me.LargeImage.Images.SetKeyName(18, "Printer.png")
        Me.LargeImage.Images.SetKeyName(19, "Search.png")
        Me.LargeImage.Images.SetKeyName(20, "1383960032_Word_alt_1.png")
        Me.LargeImage.Images.SetKeyName(21, "1383959910_application-xml.png")
        Me.LargeImage.Images.SetKeyName(22, "1383959951_ACP_PDF 2_file_document.png")
        Me.LargeImage.Images.SetKeyName(23, "1372127946_xmag.png")
        Me.LargeImage.Images.SetKeyName(24, "1372119855_interact.png")
        Me.LargeImage.Images.SetKeyName(25, "Excel.png")
        Me.LargeImage.Images.SetKeyName(26, "Printer.png")
        Me.LargeImage.Images.SetKeyName(27, "Search.png")
        Me.LargeImage.Images.SetKeyName(28, "zalrevik-01.png")
        Me.LargeImage.Images.SetKeyName(29, "ShowCancelled.png")
        '
        'xGDC260010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(941, 612)
        Me.Name = "xGDC260010"
        Me.Text = "Recibos de nómina"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TypeDateRadioGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MesComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnioTimeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NominasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NominasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AnioTimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents MesComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents NominasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents NominasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SearchSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents VisualizarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReenviarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents VerXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportarXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportarPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImprimirPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BuscarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents VistaPreviaBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportarExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ShowCancelledBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TypeDateRadioGroup As DevExpress.XtraEditors.RadioGroup
End Class
