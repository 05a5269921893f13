<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnualSummaryForm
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
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim PointSeriesLabel1 As DevExpress.XtraCharts.PointSeriesLabel = New DevExpress.XtraCharts.PointSeriesLabel()
        Dim PointOptions1 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions()
        Dim PointOptions2 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions()
        Dim LineSeriesView1 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnualSummaryForm))
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.chartControl1 = New DevExpress.XtraCharts.ChartControl()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.ChartTypeRepositoryItemComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem2 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ShowMonthViewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PrintPreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.Export3ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.anioBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.ButtonRepositoryItemButtonEdit = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection()
        Me.ResultpivotGridControl = New DevExpress.XtraPivotGrid.PivotGridControl()
        Me.AniopivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.MespivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.OrigenpivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.TipoComprobantepivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.AgrupacionpivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.ComprobantespivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.SubtotalpivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.IvapivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.TotalpivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.FuentePivotGridField = New DevExpress.XtraPivotGrid.PivotGridField()
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.OrigenLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.labelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Año2ButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartTypeRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonRepositoryItemButtonEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultpivotGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        CType(Me.Año2ButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        '
        '
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1, Me.BarCheckItem1, Me.BarButtonItem2, Me.BarCheckItem2, Me.BarSubItem1, Me.BarStaticItem1, Me.BarButtonItem3, Me.anioBarEditItem, Me.Export3ExcelBarButtonItem, Me.PrintPreviewBarButtonItem, Me.ShowBarButtonItem, Me.ShowMonthViewBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 31
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ChartTypeRepositoryItemComboBox, Me.RepositoryItemSpinEdit1, Me.ButtonRepositoryItemButtonEdit})
        Me.RibbonControl.Size = New System.Drawing.Size(780, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ResultpivotGridControl)
        Me.ClientPanel.Controls.Add(Me.panelControl1)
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
        'chartControl1
        '
        XyDiagram1.AxisX.Label.Staggered = True
        XyDiagram1.AxisX.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisX.Range.SideMarginsEnabled = True
        XyDiagram1.AxisX.Title.Text = "Origen Tipo Comprobante Agrupacion"
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
        XyDiagram1.AxisY.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisY.Range.SideMarginsEnabled = True
        XyDiagram1.AxisY.Title.Text = "Registros Total"
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.chartControl1.Diagram = XyDiagram1
        Me.chartControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartControl1.Legend.MaxHorizontalPercentage = 30.0R
        Me.chartControl1.Location = New System.Drawing.Point(0, 0)
        Me.chartControl1.Name = "chartControl1"
        Me.chartControl1.SeriesDataMember = "Series"
        Me.chartControl1.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.chartControl1.SeriesTemplate.ArgumentDataMember = "Arguments"
        Me.chartControl1.SeriesTemplate.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
        Me.chartControl1.SeriesTemplate.CrosshairLabelPattern = "{S}: {V: C2}"
        PointSeriesLabel1.LineVisible = True
        PointOptions1.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
        PointSeriesLabel1.PointOptions = PointOptions1
        Me.chartControl1.SeriesTemplate.Label = PointSeriesLabel1
        Me.chartControl1.SeriesTemplate.LabelsVisibility = DevExpress.Utils.DefaultBoolean.[False]
        PointOptions2.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
        Me.chartControl1.SeriesTemplate.LegendPointOptions = PointOptions2
        Me.chartControl1.SeriesTemplate.SynchronizePointOptions = False
        Me.chartControl1.SeriesTemplate.ValueDataMembersSerializable = "Values"
        Me.chartControl1.SeriesTemplate.View = LineSeriesView1
        Me.chartControl1.Size = New System.Drawing.Size(0, 0)
        Me.chartControl1.TabIndex = 4
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Mostar Grafica"
        Me.BarButtonItem3.Id = 19
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'ChartTypeRepositoryItemComboBox
        '
        Me.ChartTypeRepositoryItemComboBox.AutoHeight = False
        Me.ChartTypeRepositoryItemComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ChartTypeRepositoryItemComboBox.Name = "ChartTypeRepositoryItemComboBox"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 10
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "BarCheckItem1"
        Me.BarCheckItem1.Id = 13
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 14
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarCheckItem2
        '
        Me.BarCheckItem2.Caption = "BarCheckItem2"
        Me.BarCheckItem2.Id = 15
        Me.BarCheckItem2.Name = "BarCheckItem2"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 16
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "BarStaticItem1"
        Me.BarStaticItem1.Id = 17
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3, Me.ExportRibbonPageGroup})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Resumen anual"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ShowMonthViewBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ShowBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Vistas"
        '
        'ShowMonthViewBarButtonItem
        '
        Me.ShowMonthViewBarButtonItem.Caption = "Vista mensual"
        Me.ShowMonthViewBarButtonItem.Id = 30
        Me.ShowMonthViewBarButtonItem.LargeImageIndex = 6
        Me.ShowMonthViewBarButtonItem.Name = "ShowMonthViewBarButtonItem"
        '
        'ShowBarButtonItem
        '
        Me.ShowBarButtonItem.Caption = "Mostrar grafica"
        Me.ShowBarButtonItem.Id = 29
        Me.ShowBarButtonItem.LargeImageIndex = 5
        Me.ShowBarButtonItem.Name = "ShowBarButtonItem"
        Me.ShowBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ExportRibbonPageGroup
        '
        Me.ExportRibbonPageGroup.ItemLinks.Add(Me.PrintPreviewBarButtonItem)
        Me.ExportRibbonPageGroup.ItemLinks.Add(Me.Export3ExcelBarButtonItem)
        Me.ExportRibbonPageGroup.Name = "ExportRibbonPageGroup"
        Me.ExportRibbonPageGroup.Text = "Herramientas"
        '
        'PrintPreviewBarButtonItem
        '
        Me.PrintPreviewBarButtonItem.Caption = "Vista Previa"
        Me.PrintPreviewBarButtonItem.Id = 24
        Me.PrintPreviewBarButtonItem.LargeImageIndex = 2
        Me.PrintPreviewBarButtonItem.Name = "PrintPreviewBarButtonItem"
        '
        'Export3ExcelBarButtonItem
        '
        Me.Export3ExcelBarButtonItem.Caption = "Exportar a excel"
        Me.Export3ExcelBarButtonItem.Id = 23
        Me.Export3ExcelBarButtonItem.LargeImageIndex = 1
        Me.Export3ExcelBarButtonItem.Name = "Export3ExcelBarButtonItem"
        '
        'anioBarEditItem
        '
        Me.anioBarEditItem.Caption = "Año:"
        Me.anioBarEditItem.Edit = Me.ButtonRepositoryItemButtonEdit
        Me.anioBarEditItem.Id = 22
        Me.anioBarEditItem.Name = "anioBarEditItem"
        Me.anioBarEditItem.Width = 90
        '
        'ButtonRepositoryItemButtonEdit
        '
        Me.ButtonRepositoryItemButtonEdit.AutoHeight = False
        Me.ButtonRepositoryItemButtonEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Global.LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.My.Resources.Resources._1407447721_advance_search, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.ButtonRepositoryItemButtonEdit.Mask.BeepOnError = True
        Me.ButtonRepositoryItemButtonEdit.Mask.EditMask = "f0"
        Me.ButtonRepositoryItemButtonEdit.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ButtonRepositoryItemButtonEdit.MaxLength = 4
        Me.ButtonRepositoryItemButtonEdit.Name = "ButtonRepositoryItemButtonEdit"
        '
        'RepositoryItemSpinEdit1
        '
        Me.RepositoryItemSpinEdit1.AutoHeight = False
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Save.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Excel.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "Search.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "Filter.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "1416879282_Mac_Chart-128.png")
        '
        'ResultpivotGridControl
        '
        Me.ResultpivotGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultpivotGridControl.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {Me.AniopivotGridField, Me.MespivotGridField, Me.OrigenpivotGridField, Me.TipoComprobantepivotGridField, Me.AgrupacionpivotGridField, Me.ComprobantespivotGridField, Me.SubtotalpivotGridField, Me.IvapivotGridField, Me.TotalpivotGridField, Me.FuentePivotGridField})
        Me.ResultpivotGridControl.Location = New System.Drawing.Point(0, 36)
        Me.ResultpivotGridControl.Name = "ResultpivotGridControl"
        Me.ResultpivotGridControl.OptionsView.ShowColumnTotals = False
        Me.ResultpivotGridControl.Size = New System.Drawing.Size(780, 381)
        Me.ResultpivotGridControl.TabIndex = 13
        '
        'AniopivotGridField
        '
        Me.AniopivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea
        Me.AniopivotGridField.AreaIndex = 0
        Me.AniopivotGridField.Caption = "Año"
        Me.AniopivotGridField.FieldName = "Anio"
        Me.AniopivotGridField.Name = "AniopivotGridField"
        Me.AniopivotGridField.Options.AllowEdit = False
        Me.AniopivotGridField.Options.ReadOnly = True
        '
        'MespivotGridField
        '
        Me.MespivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea
        Me.MespivotGridField.AreaIndex = 1
        Me.MespivotGridField.Caption = "Mes"
        Me.MespivotGridField.FieldName = "Mes"
        Me.MespivotGridField.Name = "MespivotGridField"
        Me.MespivotGridField.Options.AllowEdit = False
        Me.MespivotGridField.Options.ReadOnly = True
        '
        'OrigenpivotGridField
        '
        Me.OrigenpivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
        Me.OrigenpivotGridField.AreaIndex = 0
        Me.OrigenpivotGridField.Caption = "Origen"
        Me.OrigenpivotGridField.FieldName = "Origen"
        Me.OrigenpivotGridField.Name = "OrigenpivotGridField"
        Me.OrigenpivotGridField.Options.AllowEdit = False
        Me.OrigenpivotGridField.Options.ReadOnly = True
        '
        'TipoComprobantepivotGridField
        '
        Me.TipoComprobantepivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
        Me.TipoComprobantepivotGridField.AreaIndex = 1
        Me.TipoComprobantepivotGridField.Caption = "TipoComprobante"
        Me.TipoComprobantepivotGridField.FieldName = "TipoComprobante"
        Me.TipoComprobantepivotGridField.Name = "TipoComprobantepivotGridField"
        Me.TipoComprobantepivotGridField.Options.AllowEdit = False
        Me.TipoComprobantepivotGridField.Options.ReadOnly = True
        '
        'AgrupacionpivotGridField
        '
        Me.AgrupacionpivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
        Me.AgrupacionpivotGridField.AreaIndex = 2
        Me.AgrupacionpivotGridField.Caption = "Agrupación"
        Me.AgrupacionpivotGridField.FieldName = "Agrupacion"
        Me.AgrupacionpivotGridField.Name = "AgrupacionpivotGridField"
        Me.AgrupacionpivotGridField.Options.AllowEdit = False
        Me.AgrupacionpivotGridField.Options.ReadOnly = True
        '
        'ComprobantespivotGridField
        '
        Me.ComprobantespivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
        Me.ComprobantespivotGridField.AreaIndex = 0
        Me.ComprobantespivotGridField.Caption = "Comprobantes"
        Me.ComprobantespivotGridField.CellFormat.FormatString = "{0:N0}"
        Me.ComprobantespivotGridField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.ComprobantespivotGridField.FieldName = "Comprobantes"
        Me.ComprobantespivotGridField.Name = "ComprobantespivotGridField"
        Me.ComprobantespivotGridField.Options.AllowEdit = False
        Me.ComprobantespivotGridField.Options.ReadOnly = True
        '
        'SubtotalpivotGridField
        '
        Me.SubtotalpivotGridField.AreaIndex = 0
        Me.SubtotalpivotGridField.Caption = "SubTotal"
        Me.SubtotalpivotGridField.CellFormat.FormatString = "{0:c2}"
        Me.SubtotalpivotGridField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.SubtotalpivotGridField.FieldName = "SubTotal"
        Me.SubtotalpivotGridField.Name = "SubtotalpivotGridField"
        '
        'IvapivotGridField
        '
        Me.IvapivotGridField.AreaIndex = 1
        Me.IvapivotGridField.Caption = "IVA"
        Me.IvapivotGridField.CellFormat.FormatString = "{0:c2}"
        Me.IvapivotGridField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.IvapivotGridField.FieldName = "Iva"
        Me.IvapivotGridField.Name = "IvapivotGridField"
        Me.IvapivotGridField.Options.AllowEdit = False
        Me.IvapivotGridField.Options.ReadOnly = True
        '
        'TotalpivotGridField
        '
        Me.TotalpivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
        Me.TotalpivotGridField.AreaIndex = 1
        Me.TotalpivotGridField.Caption = "Total"
        Me.TotalpivotGridField.CellFormat.FormatString = "{0:c2}"
        Me.TotalpivotGridField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TotalpivotGridField.FieldName = "Total"
        Me.TotalpivotGridField.Name = "TotalpivotGridField"
        Me.TotalpivotGridField.Options.AllowEdit = False
        Me.TotalpivotGridField.Options.ReadOnly = True
        '
        'FuentePivotGridField
        '
        Me.FuentePivotGridField.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea
        Me.FuentePivotGridField.AreaIndex = 2
        Me.FuentePivotGridField.Caption = "Fuente"
        Me.FuentePivotGridField.FieldName = "Fuente"
        Me.FuentePivotGridField.Name = "FuentePivotGridField"
        Me.FuentePivotGridField.Options.AllowEdit = False
        Me.FuentePivotGridField.Options.ReadOnly = True
        '
        'panelControl1
        '
        Me.panelControl1.Controls.Add(Me.OrigenLabelControl)
        Me.panelControl1.Controls.Add(Me.labelControl1)
        Me.panelControl1.Controls.Add(Me.Año2ButtonEdit)
        Me.panelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelControl1.Location = New System.Drawing.Point(0, 0)
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(780, 36)
        Me.panelControl1.TabIndex = 14
        '
        'OrigenLabelControl
        '
        Me.OrigenLabelControl.Location = New System.Drawing.Point(214, 10)
        Me.OrigenLabelControl.Name = "OrigenLabelControl"
        Me.OrigenLabelControl.Size = New System.Drawing.Size(0, 13)
        Me.OrigenLabelControl.TabIndex = 11
        '
        'labelControl1
        '
        Me.labelControl1.Location = New System.Drawing.Point(10, 12)
        Me.labelControl1.Name = "labelControl1"
        Me.labelControl1.Size = New System.Drawing.Size(23, 13)
        Me.labelControl1.TabIndex = 9
        Me.labelControl1.Text = "Año:"
        '
        'Año2ButtonEdit
        '
        Me.Año2ButtonEdit.Location = New System.Drawing.Point(39, 9)
        Me.Año2ButtonEdit.Name = "Año2ButtonEdit"
        ToolTipTitleItem1.Text = "Consultar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Consulte el resumen del año especificado"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Contoso"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.Año2ButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Global.LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.My.Resources.Resources.Search, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, SuperToolTip1, True)})
        Me.Año2ButtonEdit.Size = New System.Drawing.Size(129, 22)
        Me.Año2ButtonEdit.TabIndex = 10
        '
        'AnnualSummaryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 579)
        Me.Name = "AnnualSummaryForm"
        Me.Text = "Resumen anual"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartTypeRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonRepositoryItemButtonEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultpivotGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        Me.panelControl1.PerformLayout()
        CType(Me.Año2ButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PivotGridControl1 As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem2 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ChartTypeRepositoryItemComboBox As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Private WithEvents chartControl1 As DevExpress.XtraCharts.ChartControl
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents anioBarEditItem As DevExpress.XtraBars.BarEditItem
    Friend WithEvents ButtonRepositoryItemButtonEdit As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents Export3ExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents PrintPreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ShowBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ShowMonthViewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private WithEvents ResultpivotGridControl As DevExpress.XtraPivotGrid.PivotGridControl
    Private WithEvents AniopivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents MespivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents OrigenpivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents TipoComprobantepivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents AgrupacionpivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents ComprobantespivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents SubtotalpivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents IvapivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents TotalpivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Private WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Private WithEvents labelControl1 As DevExpress.XtraEditors.LabelControl
    Private WithEvents Año2ButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents OrigenLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FuentePivotGridField As DevExpress.XtraPivotGrid.PivotGridField
End Class
