Namespace DIOT
Partial Class DiotReportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents seleccionBarSubItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents MarcarTodosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DesmarcarTodosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MarcarErroresBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DesmarcarErroresBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents IDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoComprobanteGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VersionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MetodoPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FormaDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MonedaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoCambioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IVAGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalDePagosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalDeCreditosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalPagadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SaldoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PagadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AplicaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents FacturasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents HasErrorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MensajeGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasPivotGridControl As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents IdPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents RazonSocialEmisorPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents RFCEmisorPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents RazonSocialReceptorPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents OrigenPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents TipoComprobantePivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents SeriePivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents FolioPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents VersionPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents MetodoDePagoPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents FormaDePagoPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents MonedaPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents TipoCambioPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents IVAPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents SubTotalPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents TotalPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents TotalDePagosPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents TotalDeNotasPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents TotalPagadoPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents SaldoPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents PagadoPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents AplicaPivotGridField As DevExpress.XtraPivotGrid.PivotGridField
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents LayoutControl5 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
