Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
    Partial Class ZalrevikImportForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        Friend WithEvents OpcionesRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
        Friend WithEvents ViewersRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents DownloadsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents UUIDGroupsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents ToolsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents ValidationsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents GridOptionsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents SelectSINFBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ViewXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ViewPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ViewPrintFormatBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ViewAcknowledgmentXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents DownloadXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents DownloadPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents DownloadAcknowledgmentBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents CreateGroupBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ShowGroupsBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ChangeClasificationBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ChangeMonthOrYearBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ReportsBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents CancelBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ShowInformationBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ExportEspiritBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents EmployeesEspiritBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents UnmarkPolicyBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ValidateVersusSATBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ExpandBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents CollapseBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents FilterBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ExportToExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents MonthComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
        Friend WithEvents MonthLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents YearLabelControl As DevExpress.XtraEditors.LabelControl
        Friend WithEvents SearchSimpleButton As DevExpress.XtraEditors.SimpleButton
    End Class
End Namespace
