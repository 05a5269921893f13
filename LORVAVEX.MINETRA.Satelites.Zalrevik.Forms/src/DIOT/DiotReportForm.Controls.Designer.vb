Namespace DIOT
Partial Class DiotReportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents SaveBatchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SaveExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents YearsComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents MonthsComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SearchSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CompanySimpleLabelItem As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents OperacionTabPane As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents FacturasTabNavigationPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents DIOTTabNavigationPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DIOTGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents PagosGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NotaDeCreditoGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents DIOTGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FacturasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents PagoGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NotasDeCreditoGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GenerateDIOTButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ShowXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DownLoadXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents IncludeBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExcludeBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ComercioExteriorTabNavigationPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents LayoutControl4 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ComercioExteriorGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ComercioExteriorGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents IVAGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents IncludeCESimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ExcludeCESimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DownLoadPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents settingsBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
End Class
End Namespace
