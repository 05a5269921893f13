<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseMigrationForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatabaseMigrationForm))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ReporteBitacoraBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.FFinalDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.FInicialDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.ValidatedFilesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ValidateFilesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FileNameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnIsValid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnResult = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ResultMessageRepositoryItemMemoEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.InvoiceDateGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EmisorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ReceptorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalAmountGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumEmpleadoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IvaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RetencionesGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.CFDStructRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.OriginalStringRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CertificateRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FoliosRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.DigitalSealRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BasicContentRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImportedRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SucursalLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.FFinalDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FFinalDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FInicialDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FInicialDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidateFilesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SearchBarButtonItem, Me.ReporteBitacoraBarButtonItem, Me.ExcelBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 14
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(790, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(790, 262)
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
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Migración de Bases de Datos"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Herramientas"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Importar"
        Me.SearchBarButtonItem.Id = 9
        Me.SearchBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ReporteBitacoraBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExcelBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Herramientas"
        '
        'ReporteBitacoraBarButtonItem
        '
        Me.ReporteBitacoraBarButtonItem.Caption = "Bitacora de Importación"
        Me.ReporteBitacoraBarButtonItem.Id = 10
        Me.ReporteBitacoraBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.ReporteBitacoraBarButtonItem.Name = "ReporteBitacoraBarButtonItem"
        '
        'ExcelBarButtonItem
        '
        Me.ExcelBarButtonItem.Caption = "Exportar Excel"
        Me.ExcelBarButtonItem.Id = 13
        Me.ExcelBarButtonItem.Name = "ExcelBarButtonItem"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.FFinalDateEdit)
        Me.LayoutControl1.Controls.Add(Me.FInicialDateEdit)
        Me.LayoutControl1.Controls.Add(Me.LayoutControl2)
        Me.LayoutControl1.Controls.Add(Me.SucursalLookUpEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(790, 262)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'FFinalDateEdit
        '
        Me.FFinalDateEdit.EditValue = Nothing
        Me.FFinalDateEdit.Location = New System.Drawing.Point(461, 36)
        Me.FFinalDateEdit.MenuManager = Me.RibbonControl
        Me.FFinalDateEdit.Name = "FFinalDateEdit"
        Me.FFinalDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FFinalDateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FFinalDateEdit.Size = New System.Drawing.Size(317, 20)
        Me.FFinalDateEdit.StyleController = Me.LayoutControl1
        Me.FFinalDateEdit.TabIndex = 10
        '
        'FInicialDateEdit
        '
        Me.FInicialDateEdit.EditValue = Nothing
        Me.FInicialDateEdit.Location = New System.Drawing.Point(76, 36)
        Me.FInicialDateEdit.MenuManager = Me.RibbonControl
        Me.FInicialDateEdit.Name = "FInicialDateEdit"
        Me.FInicialDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FInicialDateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FInicialDateEdit.Size = New System.Drawing.Size(317, 20)
        Me.FInicialDateEdit.StyleController = Me.LayoutControl1
        Me.FInicialDateEdit.TabIndex = 9
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.ValidatedFilesGridControl)
        Me.LayoutControl2.Location = New System.Drawing.Point(12, 60)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.Root
        Me.LayoutControl2.Size = New System.Drawing.Size(766, 190)
        Me.LayoutControl2.TabIndex = 8
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'ValidatedFilesGridControl
        '
        Me.ValidatedFilesGridControl.AllowDrop = True
        Me.ValidatedFilesGridControl.Location = New System.Drawing.Point(0, 10)
        Me.ValidatedFilesGridControl.MainView = Me.ValidateFilesGridView
        Me.ValidatedFilesGridControl.Name = "ValidatedFilesGridControl"
        Me.ValidatedFilesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemHyperLinkEdit2, Me.CFDStructRepositoryItemCheckEdit, Me.OriginalStringRepositoryItemCheckEdit, Me.CertificateRepositoryItemCheckEdit, Me.FoliosRepositoryItemCheckEdit, Me.DigitalSealRepositoryItemCheckEdit, Me.BasicContentRepositoryItemCheckEdit, Me.IsValidRepositoryItemCheckEdit, Me.ImportedRepositoryItemCheckEdit, Me.ResultMessageRepositoryItemMemoEdit, Me.RepositoryItemTextEdit1})
        Me.ValidatedFilesGridControl.Size = New System.Drawing.Size(766, 180)
        Me.ValidatedFilesGridControl.TabIndex = 14
        Me.ValidatedFilesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ValidateFilesGridView})
        '
        'ValidateFilesGridView
        '
        Me.ValidateFilesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FileNameGridColumn, Me.GridColumnIsValid, Me.GridColumnResult, Me.InvoiceDateGridColumn, Me.EmisorRFCGridColumn, Me.ReceptorRFCGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.TotalAmountGridColumn, Me.SubTotalGridColumn, Me.NumEmpleadoGridColumn, Me.GridColumn1, Me.IvaGridColumn, Me.RetencionesGridColumn})
        Me.ValidateFilesGridView.GridControl = Me.ValidatedFilesGridControl
        Me.ValidateFilesGridView.Name = "ValidateFilesGridView"
        Me.ValidateFilesGridView.OptionsBehavior.Editable = False
        Me.ValidateFilesGridView.OptionsBehavior.ReadOnly = True
        Me.ValidateFilesGridView.OptionsView.ShowFooter = True
        Me.ValidateFilesGridView.OptionsView.ShowPreview = True
        Me.ValidateFilesGridView.OptionsView.ShowViewCaption = True
        Me.ValidateFilesGridView.PreviewFieldName = "ResultMessage"
        Me.ValidateFilesGridView.ViewCaption = "Información de Importación"
        '
        'FileNameGridColumn
        '
        Me.FileNameGridColumn.Caption = "Archivo"
        Me.FileNameGridColumn.FieldName = "FileName"
        Me.FileNameGridColumn.Name = "FileNameGridColumn"
        Me.FileNameGridColumn.OptionsColumn.ReadOnly = True
        Me.FileNameGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FileName", "{0} Archivos")})
        Me.FileNameGridColumn.Visible = True
        Me.FileNameGridColumn.VisibleIndex = 0
        Me.FileNameGridColumn.Width = 90
        '
        'GridColumnIsValid
        '
        Me.GridColumnIsValid.Caption = "Estatus"
        Me.GridColumnIsValid.ColumnEdit = Me.IsValidRepositoryItemCheckEdit
        Me.GridColumnIsValid.FieldName = "IsValid"
        Me.GridColumnIsValid.MaxWidth = 60
        Me.GridColumnIsValid.MinWidth = 60
        Me.GridColumnIsValid.Name = "GridColumnIsValid"
        Me.GridColumnIsValid.OptionsColumn.ReadOnly = True
        Me.GridColumnIsValid.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.GridColumnIsValid.Width = 60
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = CType(DevExpress.XtraEditors.Controls.CheckStyles.UserDefined, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.IsValidRepositoryItemCheckEdit.DisplayValueChecked = "1"
        Me.IsValidRepositoryItemCheckEdit.DisplayValueUnchecked = "0"
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        '
        'GridColumnResult
        '
        Me.GridColumnResult.Caption = "Mensaje"
        Me.GridColumnResult.ColumnEdit = Me.ResultMessageRepositoryItemMemoEdit
        Me.GridColumnResult.FieldName = "ResultMessage"
        Me.GridColumnResult.Name = "GridColumnResult"
        Me.GridColumnResult.OptionsColumn.ReadOnly = True
        Me.GridColumnResult.Visible = True
        Me.GridColumnResult.VisibleIndex = 11
        Me.GridColumnResult.Width = 110
        '
        'ResultMessageRepositoryItemMemoEdit
        '
        Me.ResultMessageRepositoryItemMemoEdit.Name = "ResultMessageRepositoryItemMemoEdit"
        '
        'InvoiceDateGridColumn
        '
        Me.InvoiceDateGridColumn.Caption = "Fecha de Pago"
        Me.InvoiceDateGridColumn.FieldName = "FechaTimbrado"
        Me.InvoiceDateGridColumn.Name = "InvoiceDateGridColumn"
        Me.InvoiceDateGridColumn.OptionsColumn.ReadOnly = True
        Me.InvoiceDateGridColumn.Visible = True
        Me.InvoiceDateGridColumn.VisibleIndex = 2
        Me.InvoiceDateGridColumn.Width = 68
        '
        'EmisorRFCGridColumn
        '
        Me.EmisorRFCGridColumn.Caption = "Emisor RFC"
        Me.EmisorRFCGridColumn.FieldName = "RFCEmisor"
        Me.EmisorRFCGridColumn.Name = "EmisorRFCGridColumn"
        Me.EmisorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.EmisorRFCGridColumn.Visible = True
        Me.EmisorRFCGridColumn.VisibleIndex = 3
        Me.EmisorRFCGridColumn.Width = 68
        '
        'ReceptorRFCGridColumn
        '
        Me.ReceptorRFCGridColumn.Caption = "Receptor RFC"
        Me.ReceptorRFCGridColumn.FieldName = "RFCReceptor"
        Me.ReceptorRFCGridColumn.Name = "ReceptorRFCGridColumn"
        Me.ReceptorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.ReceptorRFCGridColumn.Visible = True
        Me.ReceptorRFCGridColumn.VisibleIndex = 4
        Me.ReceptorRFCGridColumn.Width = 94
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.OptionsColumn.ReadOnly = True
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 5
        Me.SerieGridColumn.Width = 63
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.OptionsColumn.ReadOnly = True
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 6
        Me.FolioGridColumn.Width = 63
        '
        'TotalAmountGridColumn
        '
        Me.TotalAmountGridColumn.Caption = "Total"
        Me.TotalAmountGridColumn.DisplayFormat.FormatString = "C"
        Me.TotalAmountGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalAmountGridColumn.FieldName = "Total"
        Me.TotalAmountGridColumn.Name = "TotalAmountGridColumn"
        Me.TotalAmountGridColumn.OptionsColumn.ReadOnly = True
        Me.TotalAmountGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C}")})
        Me.TotalAmountGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Decimal]
        Me.TotalAmountGridColumn.Visible = True
        Me.TotalAmountGridColumn.VisibleIndex = 10
        Me.TotalAmountGridColumn.Width = 63
        '
        'SubTotalGridColumn
        '
        Me.SubTotalGridColumn.Caption = "Subtotal"
        Me.SubTotalGridColumn.DisplayFormat.FormatString = "C"
        Me.SubTotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.SubTotalGridColumn.FieldName = "Subtotal"
        Me.SubTotalGridColumn.Name = "SubTotalGridColumn"
        Me.SubTotalGridColumn.OptionsColumn.ReadOnly = True
        Me.SubTotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "{0:c2}")})
        Me.SubTotalGridColumn.Visible = True
        Me.SubTotalGridColumn.VisibleIndex = 9
        Me.SubTotalGridColumn.Width = 63
        '
        'NumEmpleadoGridColumn
        '
        Me.NumEmpleadoGridColumn.Caption = "Origen"
        Me.NumEmpleadoGridColumn.FieldName = "Origen"
        Me.NumEmpleadoGridColumn.Name = "NumEmpleadoGridColumn"
        Me.NumEmpleadoGridColumn.OptionsColumn.ReadOnly = True
        Me.NumEmpleadoGridColumn.Visible = True
        Me.NumEmpleadoGridColumn.VisibleIndex = 1
        Me.NumEmpleadoGridColumn.Width = 68
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "FullFileName"
        Me.GridColumn1.FieldName = "FullFileName"
        Me.GridColumn1.Name = "GridColumn1"
        '
        'IvaGridColumn
        '
        Me.IvaGridColumn.Caption = "IVA"
        Me.IvaGridColumn.DisplayFormat.FormatString = "C"
        Me.IvaGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.IvaGridColumn.FieldName = "Iva"
        Me.IvaGridColumn.Name = "IvaGridColumn"
        Me.IvaGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Iva", "{0:c2}")})
        Me.IvaGridColumn.Visible = True
        Me.IvaGridColumn.VisibleIndex = 7
        '
        'RetencionesGridColumn
        '
        Me.RetencionesGridColumn.Caption = "Retencion"
        Me.RetencionesGridColumn.FieldName = "Retencion"
        Me.RetencionesGridColumn.Name = "RetencionesGridColumn"
        Me.RetencionesGridColumn.Visible = True
        Me.RetencionesGridColumn.VisibleIndex = 8
        '
        'RepositoryItemHyperLinkEdit2
        '
        Me.RepositoryItemHyperLinkEdit2.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit2.Name = "RepositoryItemHyperLinkEdit2"
        Me.RepositoryItemHyperLinkEdit2.SingleClick = True
        '
        'CFDStructRepositoryItemCheckEdit
        '
        Me.CFDStructRepositoryItemCheckEdit.AutoHeight = False
        Me.CFDStructRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.CFDStructRepositoryItemCheckEdit.Name = "CFDStructRepositoryItemCheckEdit"
        '
        'OriginalStringRepositoryItemCheckEdit
        '
        Me.OriginalStringRepositoryItemCheckEdit.AutoHeight = False
        Me.OriginalStringRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.OriginalStringRepositoryItemCheckEdit.Name = "OriginalStringRepositoryItemCheckEdit"
        '
        'CertificateRepositoryItemCheckEdit
        '
        Me.CertificateRepositoryItemCheckEdit.AutoHeight = False
        Me.CertificateRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.CertificateRepositoryItemCheckEdit.Name = "CertificateRepositoryItemCheckEdit"
        '
        'FoliosRepositoryItemCheckEdit
        '
        Me.FoliosRepositoryItemCheckEdit.AutoHeight = False
        Me.FoliosRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.FoliosRepositoryItemCheckEdit.Name = "FoliosRepositoryItemCheckEdit"
        '
        'DigitalSealRepositoryItemCheckEdit
        '
        Me.DigitalSealRepositoryItemCheckEdit.AutoHeight = False
        Me.DigitalSealRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.DigitalSealRepositoryItemCheckEdit.Name = "DigitalSealRepositoryItemCheckEdit"
        '
        'BasicContentRepositoryItemCheckEdit
        '
        Me.BasicContentRepositoryItemCheckEdit.AutoHeight = False
        Me.BasicContentRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.BasicContentRepositoryItemCheckEdit.Name = "BasicContentRepositoryItemCheckEdit"
        '
        'ImportedRepositoryItemCheckEdit
        '
        Me.ImportedRepositoryItemCheckEdit.AutoHeight = False
        Me.ImportedRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.ImportedRepositoryItemCheckEdit.Name = "ImportedRepositoryItemCheckEdit"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.DisplayFormat.FormatString = "{0:c2}"
        Me.RepositoryItemTextEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 10, 0)
        Me.Root.Size = New System.Drawing.Size(766, 190)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.ValidatedFilesGridControl
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlItem6.Size = New System.Drawing.Size(766, 180)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'SucursalLookUpEdit
        '
        Me.SucursalLookUpEdit.Location = New System.Drawing.Point(76, 12)
        Me.SucursalLookUpEdit.MenuManager = Me.RibbonControl
        Me.SucursalLookUpEdit.Name = "SucursalLookUpEdit"
        Me.SucursalLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SucursalLookUpEdit.Size = New System.Drawing.Size(702, 20)
        Me.SucursalLookUpEdit.StyleController = Me.LayoutControl1
        Me.SucursalLookUpEdit.TabIndex = 6
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem1, Me.LayoutControlItem})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(790, 262)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.LayoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem3.Control = Me.SucursalLookUpEdit
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(770, 24)
        Me.LayoutControlItem3.Text = "Empresas: "
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(61, 13)
        Me.LayoutControlItem3.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.LayoutControl2
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(770, 194)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.FInicialDateEdit
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(385, 24)
        Me.LayoutControlItem1.Text = "Fecha Inicial"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItem
        '
        Me.LayoutControlItem.Control = Me.FFinalDateEdit
        Me.LayoutControlItem.Location = New System.Drawing.Point(385, 24)
        Me.LayoutControlItem.Name = "LayoutControlItem"
        Me.LayoutControlItem.Size = New System.Drawing.Size(385, 24)
        Me.LayoutControlItem.Text = "Fecha Final"
        Me.LayoutControlItem.TextSize = New System.Drawing.Size(61, 13)
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "excelicon.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Navigation Next.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Report Check.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "Printer Laser Search.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "Report Search.png")
        '
        'DatabaseMigrationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 427)
        Me.DescripcionFormulario = "Este formulario permite descargar comprobantes de una BD e importarlos a Zalrevik"
        Me.FechaCreacionFormulario = New Date(2019, 9, 30, 0, 0, 0, 0)
        Me.IconOptions.Icon = CType(resources.GetObject("xGDC450010.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xGDC450010"
        Me.ProgramadorAutor = "Carlos Ramírez Soto"
        Me.Text = "Migración de Bases de Datos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.FFinalDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FFinalDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FInicialDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FInicialDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidateFilesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReporteBitacoraBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SucursalLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents ValidatedFilesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ValidateFilesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FileNameGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnIsValid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsValidRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnResult As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ResultMessageRepositoryItemMemoEdit As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents InvoiceDateGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmisorRFCGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ReceptorRFCGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalAmountGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SubTotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NumEmpleadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IvaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RetencionesGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemHyperLinkEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents CFDStructRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents OriginalStringRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents CertificateRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FoliosRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents DigitalSealRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BasicContentRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImportedRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FFinalDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents FInicialDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
End Class
