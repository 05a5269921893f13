Imports Xunit

''' <summary>One test a job: each option, run through CLS_MenuOption as the ribbon and the command line run it, reaches its screen without an error.</summary>
Public Class OptionTests

    Public Sub New()
        StartProgram("FormsTests")
        ConfigureImports()
    End Sub

    ''' <summary>The windows an option showed, with no error message among them.</summary>
    Friend Shared Function RunClean(ByVal Code As String, Optional ByVal Act As Func(Of Form, Boolean) = Nothing, Optional ByVal Parameters As String() = Nothing) As DialogWatcher
        Dim run = RunOption(Code, Act, Parameters)
        Dim seen = String.Join(" || ", run.Seen)
        Assert.False(run.Seen.Any(Function(s) s.Contains("CheckAndPerformAppParams") OrElse s.Contains("Exception") OrElse s.Contains(" at ") OrElse s.Contains("no existe")), Code & ": " & seen)
        Return run
    End Function

    <Theory>
    <InlineData("GAC", "CompanyInfoForm")>
    <InlineData("GAD", "ZalrevikImportForm")>
    <InlineData("GAE", "xGDC120010")>
    <InlineData("GAG", "xGDC130010")>
    <InlineData("GAI", "xGDC140010")>
    <InlineData("GAJ", "xEBC560013")>
    <InlineData("GAK", "AnnualSummaryForm")>
    <InlineData("GAL", "xEBC560013")>
    <InlineData("GAM", "xEBC560013")>
    <InlineData("GAN", "xEBC560013")>
    <InlineData("GAO", "xEBC560013")>
    <InlineData("GAP", "xEBC560013")>
    <InlineData("GAQ", "xEBC560013")>
    <InlineData("GAT", "GroupsListForm")>
    <InlineData("GAU", "xGDC250010")>
    <InlineData("GAV", "InvoiceImportForm")>
    <InlineData("GAV2", "xGDC110113")>
    <InlineData("GAZ", "ParametersForm")>
    <InlineData("GBA", "xEBC560013")>
    <InlineData("GBB", "xEBC560013")>
    <InlineData("GBC", "PayrollTxtExportForm")>
    <InlineData("GBD", "BulkXmlImportForm")>
    <InlineData("GBI", "LayoutImportConfigForm")>
    <InlineData("GBK", "xGDC460010")>
    <InlineData("GBM", "xGDC360010")>
    <InlineData("GCM", "WebServiceCredentialsForm")>
    <InlineData("GIM", "ComprobanteImportForm")>
    <InlineData("GIWS", "CfdiImportForm2")>
    <InlineData("GIWT", "ImportConfigEditForm")>
    <InlineData("GIWU", "ImportVirtualBookConfigForm")>
    <InlineData("GJB", "xGDC390010")>
    <InlineData("GJI", "xGDC420010")>
    <InlineData("GJK", "xGDC430010")>
    <InlineData("GJL", "xGDC460010")>
    <InlineData("GJM", "DatabaseMigrationForm")>
    <InlineData("GJP", "DiotThirdPartyAccountsForm")>
    <InlineData("GJR", "DiotForm")>
    <InlineData("GJR2", "DiotReportForm")>
    <InlineData("GJS", "xGDC220010")>
    <InlineData("GJT", "xGDP110010")>
    <InlineData("GJV", "DiotSettingsForm")>
    <InlineData("GJZ", "xGDC450011")>
    <InlineData("GKA", "ExternalTableConfigForm")>
    <InlineData("CONFIGIMPORTTH", "ImportConfigurationForm")>
    Public Sub Option_OpensItsScreen(ByVal Code As String, ByVal Screen As String)
        Dim run = RunClean(Code)
        Assert.True(run.Seen.Any(Function(s) s.StartsWith(Screen & "|")), Code & ": " & String.Join(" || ", run.Seen))
    End Sub

    <Fact>
    Public Sub IMPORTTH_WithoutImportConfiguration_OffersTheConfigurationScreen()
        Dim run = RunClean("IMPORTTH")
        Assert.Contains("Configure los parametros de importacion", run.Seen.First())
        Assert.StartsWith("ImportConfigurationForm|", run.Seen(1))
    End Sub

End Class
