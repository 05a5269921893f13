Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

''' <summary>The import jobs: a folder of CFDI XML files into gMaestra.</summary>
Public Class ImportTests

    Public Sub New()
        StartProgram("FormsImport")
        ' The field equivalences the import writes through, as option GKC loads them from the CSV that ships.
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "004_LORVAVEXMINETRASatelitesZalrevik", "src", "gFieldsImport.csv")) With {
            .ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString}.ImportarCSV()
    End Sub

    <Fact>
    Public Sub GAB_ImportsTheConfiguredFolder_AndReportsABadFile()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Emitidas" & Date.Now.Ticks)
        Dim a = Guid.NewGuid().ToString().ToUpper, b = Guid.NewGuid().ToString().ToUpper
        WriteCfdi(folder, a, "1")
        WriteCfdi(folder, b, "2")
        IO.File.WriteAllText(IO.Path.Combine(folder, "roto.xml"), "<cfdi:Comprobante esto no es xml")
        ConfigureImports(folder)

        Dim grid As DataTable = Nothing
        Dim run = OptionTests.RunClean("GAB", Function(f)
                                                   If f.GetType().Name = "XmlImportForm" Then grid = TryCast(Field(Of Object)(f, "ValidatedFilesGridControl").DataSource, DataTable)
                                                   Return False
                                               End Function)
        Assert.True(run.Saw("XmlImportForm|"), String.Join(" || ", run.Seen))
        Dim maestra As New CLS_gMaestraBAL
        Assert.True(maestra.ExistComprobante(a.ToLower) OrElse maestra.ExistComprobante(a), String.Join(" || ", run.Seen))
        Assert.True(maestra.ExistComprobante(b.ToLower) OrElse maestra.ExistComprobante(b))
        Assert.NotNull(grid)
        Assert.Equal(3, grid.Rows.Count)
        ' The bad file is listed with its error, not imported, and moved to the error folder; the good ones to the processed one.
        Dim bad = grid.Rows.Cast(Of DataRow).Single(Function(r) r("FileName").ToString() = "roto.xml")
        Assert.False(String.IsNullOrWhiteSpace(bad("ResultMessage").ToString()))
        Assert.True(IsDBNull(bad("IdgMaestra")) OrElse CInt(bad("IdgMaestra")) = 0)
        Assert.True(IO.File.Exists(IO.Path.Combine(Environment.CurrentDirectory, "Errores", "roto.xml")))
        Assert.True(IO.File.Exists(IO.Path.Combine(Environment.CurrentDirectory, "Procesados", a & ".xml")))
        Assert.Empty(IO.Directory.GetFiles(folder))
    End Sub

    <Fact>
    Public Sub GBD_BulkImportsTheConfiguredFolder_OnSearch()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Bulk" & Date.Now.Ticks)
        Dim a = Guid.NewGuid().ToString().ToUpper
        WriteCfdi(folder, a, "7")
        ConfigureImports(folder)
        Dim run = OptionTests.RunClean("GBD", Function(f)
                                                   If f.GetType().Name <> "BulkXmlImportForm" Then Return False
                                                   f.BeginInvoke(New Action(Sub()
                                                                                Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                                f.Close()
                                                                            End Sub))
                                                   Return True
                                               End Function)
        Dim maestra As New CLS_gMaestraBAL
        Assert.True(maestra.ExistComprobante(a.ToLower) OrElse maestra.ExistComprobante(a), String.Join(" || ", run.Seen))
    End Sub

    <Fact>
    Public Sub GKC_WithoutAFileChosen_ReportsIt()
        Dim run = RunOption("GKC", Function(f)
                                       If Not DialogWatcher.IsMessageBox(f) Then f.DialogResult = DialogResult.Cancel
                                       Return False
                                   End Function)
        Assert.True(run.Saw("ImportarArchivoCSV: No se seleccionó archivo"), String.Join(" || ", run.Seen))
        Assert.False(run.Saw("Proceso Finalizado Correctamente"))
    End Sub

End Class
