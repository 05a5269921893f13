Imports Xunit

''' <summary>GAB with the general configuration's "Validar Estatus en SAT" (option GAI) asks the SAT for each voucher it imports.</summary>
Public Class ImportSatStatusTests

    <Fact>
    Public Sub GAB_WithTheSatCheckSaved_SendsTheStatusQueryForTheImportedVoucher()
        StartProgram("FormsSatStatus")
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion", "src", "gFieldsImport.csv")) With {
            .ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString}.ImportarCSV()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Sat" & Date.Now.Ticks)
        WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper)
        Dim info = ConfigureImports(folder)
        info.ValidarEstatusSAT = True
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_GeneralConfigBAL().Save(info)

        ' The test host has no address for the SAT's status service, so the query the setting asks for ends in that notice.
        Dim run = RunOption("GAB", Function(f) False)
        Assert.True(run.Seen.Any(Function(s) s.Contains("servicio de consulta del SAT")), String.Join(" || ", run.Seen))
    End Sub

End Class
