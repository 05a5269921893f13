Namespace OC
Partial Class InvoiceDocumentsForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FacturasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FacturasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AnioSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents MesComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SearchSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents IdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaEmisionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaTimbradoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DescuentoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AgrupacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoComprobanteGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SubTotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IvaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MonedaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsCancelledGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MessageGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsValidGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoNominaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PeriodicidadGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PolizaGeneradaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PorcentajeISHGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ImporteISHGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VersionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FormaDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MetodoDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AddendagridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MontoPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoCambioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrdenCompraGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PartidaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProjectKeyGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProjectIdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AgrupacionRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RPTRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents IsCancelledRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents IsValidRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents PolizaGeneradaRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents repositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents EmpresaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ShowXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents ShowFormatBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ShowPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DownloadXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem

End Class
End Namespace
