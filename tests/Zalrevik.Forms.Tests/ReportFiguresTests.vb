Imports Xunit

''' <summary>Option GBG: the annual sales report counts the vouchers the company issued, imported with GAB, in their month.</summary>
Public Class ReportFiguresTests

    Public Sub New()
        StartProgram("FormsResults")
        ' The field equivalences GAB writes through, as option GKC loads them from the CSV that ships.
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion", "src", "gFieldsImport.csv")).ImportarCSV()
    End Sub

    <Fact>
    Public Sub GBG_CountsTheIssuedVoucherImported_InItsMonth()
        Dim before = ImportTests.MarchFigures("GBG")
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Ventas" & Date.Now.Ticks)
        Dim path = WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper, "21")
        ' Issued by the company to a client.
        IO.File.WriteAllText(path, IO.File.ReadAllText(path).
            Replace("<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor Uno""", "<cfdi:Emisor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora""").
            Replace("<cfdi:Receptor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora""", "<cfdi:Receptor Rfc=""CCC010101CCC"" Nombre=""Cliente Uno"""))
        ConfigureImports(folder)
        OptionTests.RunClean("GAB")

        Dim after = ImportTests.MarchFigures("GBG")
        Assert.Equal(before.Item1 + 1, after.Item1)
        Assert.Equal(before.Item2 + 1160D, after.Item2)
    End Sub

End Class
