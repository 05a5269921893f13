Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

''' <summary>The import jobs: a folder of CFDI XML files into gMaestra.</summary>
Public Class ImportTests

    Public Sub New()
        StartProgram("FormsImport")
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
    End Sub

End Class
