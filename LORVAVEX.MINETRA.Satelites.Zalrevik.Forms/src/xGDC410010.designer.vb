Imports LORVAVEX.MINETRA.WinForms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC410010
    Inherits eBookGeneralRibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC410010))
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ImportTXTBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DirectoryBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ConfigBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SplashScreenManager2 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.LORVAVEX.MINETRA.WinForms.GeneralWaitForm), True, True)
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.SucursalLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ValidatedFilesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ValidateFiles1GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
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
        Me.uuidGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.CFDStructRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.OriginalStringRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CertificateRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FoliosRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.DigitalSealRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BasicContentRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImportedRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.FiniImpTextEdit = New DevExpress.XtraEditors.DateEdit()
        Me.FfinTextEdit = New DevExpress.XtraEditors.DateEdit()
        Me.ImportEmitidasViewButtonEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ImportRecibidasViewEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ImportRecibosViewEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CompanyRFCTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.SobrescribirCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkEValidaEstatusSAT = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SucursalLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RFCLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidateFiles1GridView, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.FiniImpTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FiniImpTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportEmitidasViewButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportRecibidasViewEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportRecibosViewEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CompanyRFCTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SobrescribirCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SucursalLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RFCLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ImportTXTBarButtonItem, Me.SearchBarButtonItem, Me.PreviewBarButtonItem, Me.ExcelBarButtonItem, Me.DirectoryBarButtonItem, Me.ConfigBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 15
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(780, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 418)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup3})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Importación de comprobantes"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ImportTXTBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.DirectoryBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ConfigBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Opciones"
        '
        'ImportTXTBarButtonItem
        '
        Me.ImportTXTBarButtonItem.Caption = "Buscar"
        Me.ImportTXTBarButtonItem.Id = 8
        Me.ImportTXTBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.ImportTXTBarButtonItem.Name = "ImportTXTBarButtonItem"
        Me.ImportTXTBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'DirectoryBarButtonItem
        '
        Me.DirectoryBarButtonItem.Caption = "Importar"
        Me.DirectoryBarButtonItem.Id = 13
        Me.DirectoryBarButtonItem.ImageOptions.LargeImageIndex = 5
        Me.DirectoryBarButtonItem.Name = "DirectoryBarButtonItem"
        '
        'ConfigBarButtonItem
        '
        Me.ConfigBarButtonItem.Caption = "Configuración"
        Me.ConfigBarButtonItem.Id = 14
        Me.ConfigBarButtonItem.ImageOptions.LargeImageIndex = 8
        Me.ConfigBarButtonItem.Name = "ConfigBarButtonItem"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ExcelBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Herramientas"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 10
        Me.SearchBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'PreviewBarButtonItem
        '
        Me.PreviewBarButtonItem.Caption = "VistaPrevia"
        Me.PreviewBarButtonItem.Id = 11
        Me.PreviewBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        '
        'ExcelBarButtonItem
        '
        Me.ExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExcelBarButtonItem.Id = 12
        Me.ExcelBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.ExcelBarButtonItem.Name = "ExcelBarButtonItem"
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Excel.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Search.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "1412369181_document_xml.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "1412628586_Windows_Media_Player_9.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "Folder.png")
        Me.LargeImageCollection.Images.SetKeyName(7, "TXT.png")
        Me.LargeImageCollection.Images.SetKeyName(8, "properties_32x32.png")
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.SucursalLookUpEdit)
        Me.LayoutControl1.Controls.Add(Me.ValidatedFilesGridControl)
        Me.LayoutControl1.Controls.Add(Me.FiniImpTextEdit)
        Me.LayoutControl1.Controls.Add(Me.FfinTextEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportEmitidasViewButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportRecibidasViewEdit)
        Me.LayoutControl1.Controls.Add(Me.ImportRecibosViewEdit)
        Me.LayoutControl1.Controls.Add(Me.CompanyRFCTextEdit)
        Me.LayoutControl1.Controls.Add(Me.SobrescribirCheckEdit)
        Me.LayoutControl1.Controls.Add(Me.ChkEValidaEstatusSAT)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.SucursalLayoutControlItem})
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(832, 269, 650, 400))
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(780, 418)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'SucursalLookUpEdit
        '
        Me.SucursalLookUpEdit.Location = New System.Drawing.Point(181, 60)
        Me.SucursalLookUpEdit.MenuManager = Me.RibbonControl
        Me.SucursalLookUpEdit.Name = "SucursalLookUpEdit"
        Me.SucursalLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SucursalLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Nombre", "Nombre")})
        Me.SucursalLookUpEdit.Properties.NullText = "[Seleccione un elemento]"
        Me.SucursalLookUpEdit.Size = New System.Drawing.Size(587, 20)
        Me.SucursalLookUpEdit.StyleController = Me.LayoutControl1
        Me.SucursalLookUpEdit.TabIndex = 6
        '
        'ValidatedFilesGridControl
        '
        Me.ValidatedFilesGridControl.AllowDrop = True
        Me.ValidatedFilesGridControl.Location = New System.Drawing.Point(12, 155)
        Me.ValidatedFilesGridControl.MainView = Me.ValidateFiles1GridView
        Me.ValidatedFilesGridControl.Name = "ValidatedFilesGridControl"
        Me.ValidatedFilesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemHyperLinkEdit2, Me.CFDStructRepositoryItemCheckEdit, Me.OriginalStringRepositoryItemCheckEdit, Me.CertificateRepositoryItemCheckEdit, Me.FoliosRepositoryItemCheckEdit, Me.DigitalSealRepositoryItemCheckEdit, Me.BasicContentRepositoryItemCheckEdit, Me.IsValidRepositoryItemCheckEdit, Me.ImportedRepositoryItemCheckEdit, Me.ResultMessageRepositoryItemMemoEdit, Me.RepositoryItemTextEdit1})
        Me.ValidatedFilesGridControl.Size = New System.Drawing.Size(756, 251)
        Me.ValidatedFilesGridControl.TabIndex = 13
        Me.ValidatedFilesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ValidateFiles1GridView})
        '
        'ValidateFiles1GridView
        '
        Me.ValidateFiles1GridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FileNameGridColumn, Me.GridColumnIsValid, Me.GridColumnResult, Me.InvoiceDateGridColumn, Me.EmisorRFCGridColumn, Me.ReceptorRFCGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.TotalAmountGridColumn, Me.SubTotalGridColumn, Me.NumEmpleadoGridColumn, Me.GridColumn1, Me.IvaGridColumn, Me.RetencionesGridColumn, Me.uuidGridColumn})
        Me.ValidateFiles1GridView.GridControl = Me.ValidatedFilesGridControl
        Me.ValidateFiles1GridView.Name = "ValidateFiles1GridView"
        Me.ValidateFiles1GridView.OptionsBehavior.Editable = False
        Me.ValidateFiles1GridView.OptionsBehavior.ReadOnly = True
        Me.ValidateFiles1GridView.OptionsView.ShowFooter = True
        Me.ValidateFiles1GridView.OptionsView.ShowPreview = True
        Me.ValidateFiles1GridView.PreviewFieldName = "ResultMessage"
        '
        'FileNameGridColumn
        '
        Me.FileNameGridColumn.Caption = "Archivo"
        Me.FileNameGridColumn.FieldName = "FileName"
        Me.FileNameGridColumn.Name = "FileNameGridColumn"
        Me.FileNameGridColumn.OptionsColumn.ReadOnly = True
        Me.FileNameGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FileName", "{0} Archivos")})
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
        Me.GridColumnIsValid.UnboundType = DevExpress.Data.UnboundColumnType.Boolean
        Me.GridColumnIsValid.Width = 60
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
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
        'uuidGridColumn
        '
        Me.uuidGridColumn.Caption = "UUID"
        Me.uuidGridColumn.FieldName = "uuid"
        Me.uuidGridColumn.Name = "uuidGridColumn"
        Me.uuidGridColumn.Visible = True
        Me.uuidGridColumn.VisibleIndex = 0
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
        'FiniImpTextEdit
        '
        Me.FiniImpTextEdit.EditValue = Nothing
        Me.FiniImpTextEdit.Location = New System.Drawing.Point(181, 12)
        Me.FiniImpTextEdit.MenuManager = Me.RibbonControl
        Me.FiniImpTextEdit.Name = "FiniImpTextEdit"
        Me.FiniImpTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FiniImpTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.FiniImpTextEdit.Properties.Mask.EditMask = ""
        Me.FiniImpTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        Me.FiniImpTextEdit.Size = New System.Drawing.Size(211, 20)
        Me.FiniImpTextEdit.StyleController = Me.LayoutControl1
        Me.FiniImpTextEdit.TabIndex = 19
        '
        'FfinTextEdit
        '
        Me.FfinTextEdit.EditValue = Nothing
        Me.FfinTextEdit.Location = New System.Drawing.Point(565, 12)
        Me.FfinTextEdit.MenuManager = Me.RibbonControl
        Me.FfinTextEdit.Name = "FfinTextEdit"
        Me.FfinTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FfinTextEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.FfinTextEdit.Properties.Mask.EditMask = ""
        Me.FfinTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
        Me.FfinTextEdit.Size = New System.Drawing.Size(203, 20)
        Me.FfinTextEdit.StyleController = Me.LayoutControl1
        Me.FfinTextEdit.TabIndex = 20
        '
        'ImportEmitidasViewButtonEdit
        '
        Me.ImportEmitidasViewButtonEdit.Location = New System.Drawing.Point(181, 60)
        Me.ImportEmitidasViewButtonEdit.MenuManager = Me.RibbonControl
        Me.ImportEmitidasViewButtonEdit.Name = "ImportEmitidasViewButtonEdit"
        Me.ImportEmitidasViewButtonEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.ImportEmitidasViewButtonEdit.Properties.Appearance.Options.UseBackColor = True
        Me.ImportEmitidasViewButtonEdit.Properties.ReadOnly = True
        Me.ImportEmitidasViewButtonEdit.Size = New System.Drawing.Size(587, 20)
        Me.ImportEmitidasViewButtonEdit.StyleController = Me.LayoutControl1
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        ToolTipTitleItem3.Text = "Origen de importación"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Vista donde se leera la información que se desea importar."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Fabrikam"
        Me.ImportEmitidasViewButtonEdit.SuperTip = SuperToolTip3
        Me.ImportEmitidasViewButtonEdit.TabIndex = 14
        '
        'ImportRecibidasViewEdit
        '
        Me.ImportRecibidasViewEdit.Location = New System.Drawing.Point(181, 84)
        Me.ImportRecibidasViewEdit.MenuManager = Me.RibbonControl
        Me.ImportRecibidasViewEdit.Name = "ImportRecibidasViewEdit"
        Me.ImportRecibidasViewEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.ImportRecibidasViewEdit.Properties.Appearance.Options.UseBackColor = True
        Me.ImportRecibidasViewEdit.Properties.ReadOnly = True
        Me.ImportRecibidasViewEdit.Size = New System.Drawing.Size(587, 20)
        Me.ImportRecibidasViewEdit.StyleController = Me.LayoutControl1
        Me.ImportRecibidasViewEdit.TabIndex = 17
        '
        'ImportRecibosViewEdit
        '
        Me.ImportRecibosViewEdit.Location = New System.Drawing.Point(181, 108)
        Me.ImportRecibosViewEdit.MenuManager = Me.RibbonControl
        Me.ImportRecibosViewEdit.Name = "ImportRecibosViewEdit"
        Me.ImportRecibosViewEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.ImportRecibosViewEdit.Properties.Appearance.Options.UseBackColor = True
        Me.ImportRecibosViewEdit.Properties.ReadOnly = True
        Me.ImportRecibosViewEdit.Size = New System.Drawing.Size(587, 20)
        Me.ImportRecibosViewEdit.StyleController = Me.LayoutControl1
        Me.ImportRecibosViewEdit.TabIndex = 18
        '
        'CompanyRFCTextEdit
        '
        Me.CompanyRFCTextEdit.Location = New System.Drawing.Point(181, 36)
        Me.CompanyRFCTextEdit.MenuManager = Me.RibbonControl
        Me.CompanyRFCTextEdit.Name = "CompanyRFCTextEdit"
        Me.CompanyRFCTextEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.CompanyRFCTextEdit.Properties.Appearance.Options.UseBackColor = True
        Me.CompanyRFCTextEdit.Properties.ReadOnly = True
        Me.CompanyRFCTextEdit.Size = New System.Drawing.Size(587, 20)
        Me.CompanyRFCTextEdit.StyleController = Me.LayoutControl1
        Me.CompanyRFCTextEdit.TabIndex = 21
        '
        'SobrescribirCheckEdit
        '
        Me.SobrescribirCheckEdit.Location = New System.Drawing.Point(32, 132)
        Me.SobrescribirCheckEdit.MenuManager = Me.RibbonControl
        Me.SobrescribirCheckEdit.Name = "SobrescribirCheckEdit"
        Me.SobrescribirCheckEdit.Properties.Caption = "Sobrescribir"
        Me.SobrescribirCheckEdit.Size = New System.Drawing.Size(109, 19)
        Me.SobrescribirCheckEdit.StyleController = Me.LayoutControl1
        Me.SobrescribirCheckEdit.TabIndex = 22
        '
        'ChkEValidaEstatusSAT
        '
        Me.ChkEValidaEstatusSAT.Location = New System.Drawing.Point(186, 156)
        Me.ChkEValidaEstatusSAT.MenuManager = Me.RibbonControl
        Me.ChkEValidaEstatusSAT.Name = "ChkEValidaEstatusSAT"
        Me.ChkEValidaEstatusSAT.Properties.Caption = "Valida Estatus en SAT"
        Me.ChkEValidaEstatusSAT.Size = New System.Drawing.Size(191, 19)
        Me.ChkEValidaEstatusSAT.StyleController = Me.LayoutControl1
        Me.ChkEValidaEstatusSAT.TabIndex = 23
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.ChkEValidaEstatusSAT
        Me.LayoutControlItem4.Location = New System.Drawing.Point(174, 144)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(195, 23)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'SucursalLayoutControlItem
        '
        Me.SucursalLayoutControlItem.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SucursalLayoutControlItem.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.SucursalLayoutControlItem.AppearanceItemCaption.Options.UseFont = True
        Me.SucursalLayoutControlItem.AppearanceItemCaption.Options.UseForeColor = True
        Me.SucursalLayoutControlItem.Control = Me.SucursalLookUpEdit
        Me.SucursalLayoutControlItem.CustomizationFormText = "Sucursal:"
        Me.SucursalLayoutControlItem.Location = New System.Drawing.Point(0, 48)
        Me.SucursalLayoutControlItem.Name = "SucursalLayoutControlItem"
        Me.SucursalLayoutControlItem.Size = New System.Drawing.Size(760, 24)
        Me.SucursalLayoutControlItem.Text = "Sucursal:"
        Me.SucursalLayoutControlItem.TextSize = New System.Drawing.Size(166, 13)
        Me.SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem5, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem6, Me.RFCLayoutControlItem, Me.EmptySpaceItem1, Me.LayoutControlItem3, Me.EmptySpaceItem2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(780, 418)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.ValidatedFilesGridControl
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 143)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(760, 255)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.ImportEmitidasViewButtonEdit
        Me.LayoutControlItem2.CustomizationFormText = "Vista para importación (Emitidas):"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem2.Text = "Vista para importación (Emitidas):"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(166, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.ImportRecibidasViewEdit
        Me.LayoutControlItem5.CustomizationFormText = "Vista para importación (Recibidas):"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem5.Text = "Vista para importación (Recibidas):"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(166, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.FiniImpTextEdit
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(384, 24)
        Me.LayoutControlItem7.Text = "Fecha Inicio:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(166, 13)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.FfinTextEdit
        Me.LayoutControlItem8.CustomizationFormText = "Fecha Fin (Creación):"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(384, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(376, 24)
        Me.LayoutControlItem8.Text = "Fecha Fin:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(166, 13)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.ImportRecibosViewEdit
        Me.LayoutControlItem6.CustomizationFormText = "Directorio de importación (Recibos):"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(760, 24)
        Me.LayoutControlItem6.Text = "Vista para importación (Recibos):"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(166, 13)
        Me.LayoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'RFCLayoutControlItem
        '
        Me.RFCLayoutControlItem.Control = Me.CompanyRFCTextEdit
        Me.RFCLayoutControlItem.Location = New System.Drawing.Point(0, 24)
        Me.RFCLayoutControlItem.Name = "RFCLayoutControlItem"
        Me.RFCLayoutControlItem.Size = New System.Drawing.Size(760, 24)
        Me.RFCLayoutControlItem.Text = "RFC Empresa:"
        Me.RFCLayoutControlItem.TextSize = New System.Drawing.Size(166, 13)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(133, 120)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(627, 23)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.SobrescribirCheckEdit
        Me.LayoutControlItem3.Location = New System.Drawing.Point(20, 120)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(113, 23)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 120)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(20, 23)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Excel.png")
        Me.ImageCollection1.Images.SetKeyName(1, "Printer.png")
        Me.ImageCollection1.Images.SetKeyName(2, "Search.png")
        Me.ImageCollection1.Images.SetKeyName(3, "1412369181_document_xml.png")
        Me.ImageCollection1.Images.SetKeyName(4, "1412628586_Windows_Media_Player_9.png")
        Me.ImageCollection1.Images.SetKeyName(5, "Folder.png")
        Me.ImageCollection1.Images.SetKeyName(7, "Navigation Next.png")
        Me.ImageCollection1.Images.SetKeyName(8, "Time 2 Start 2.png")
        Me.ImageCollection1.Images.SetKeyName(9, "Time 2.png")
        Me.ImageCollection1.Images.SetKeyName(10, "Download Information.png")
        Me.ImageCollection1.Images.SetKeyName(11, "Download.png")
        Me.ImageCollection1.Images.SetKeyName(12, "Global Settings.png")
        Me.ImageCollection1.Images.SetKeyName(13, "Download Stop.png")
        '
        'xGDC410010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 579)
        Me.IsMdiContainer = True
        Me.Name = "xGDC410010"
        Me.Text = "Importación de comprobantes"
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.SucursalLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidateFiles1GridView, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.FiniImpTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FiniImpTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FfinTextEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FfinTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportEmitidasViewButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportRecibidasViewEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportRecibosViewEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CompanyRFCTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SobrescribirCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkEValidaEstatusSAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SucursalLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RFCLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImportTXTBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents DirectoryBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ValidatedFilesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ValidateFiles1GridView As DevExpress.XtraGrid.Views.Grid.GridView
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
    Friend WithEvents RepositoryItemHyperLinkEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents CFDStructRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents OriginalStringRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents CertificateRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FoliosRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents DigitalSealRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BasicContentRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImportedRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents IvaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents SucursalLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents SucursalLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FiniImpTextEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents FfinTextEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RetencionesGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents SplashScreenManager2 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents ImportEmitidasViewButtonEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ImportRecibidasViewEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ImportRecibosViewEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents CompanyRFCTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RFCLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SobrescribirCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkEValidaEstatusSAT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ConfigBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uuidGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
End Class
