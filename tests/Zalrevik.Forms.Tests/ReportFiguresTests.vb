Imports Xunit

''' <summary>Option GBG: the annual sales report counts the vouchers the company issued, imported with GAB, in their month.</summary>
Public Class ReportFiguresTests

    Public Sub New()
        StartProgram("FormsResults")
        ' The field equivalences GAB writes through, as option GKC loads them from the CSV that ships.
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "004_LORVAVEXMINETRASatelitesZalrevik", "src", "gFieldsImport.csv")).ImportarCSV()
    End Sub

    ''' <summary>The sales of March 2026 in the annual sales report (option GBG): vouchers and total.</summary>
    Private Shared Function MarchSales() As Tuple(Of Integer, Decimal)
        Dim data As DataTable = Nothing
        OptionTests.RunClean("GBG", Function(f)
                                        If f.GetType().Name = "ReportGridForm" Then data = CType(Field(Of Object)(f, "Grid").DataSource, DataTable)
                                        Return False
                                    End Function)
        Assert.NotNull(data)
        Dim row = data.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CInt(r("Anio")) = 2026 AndAlso CInt(r("Mes")) = 3)
        If row Is Nothing Then Return Tuple.Create(0, 0D)
        Return Tuple.Create(CInt(row("Comprobantes")), CDec(row("Total")))
    End Function

    <Fact>
    Public Sub GBG_CountsTheIssuedVoucherImported_InItsMonth()
        Dim before = MarchSales()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Ventas" & Date.Now.Ticks)
        Dim path = WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper, "21")
        ' Issued by the company to a client.
        IO.File.WriteAllText(path, IO.File.ReadAllText(path).
            Replace("<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor Uno""", "<cfdi:Emisor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora""").
            Replace("<cfdi:Receptor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora""", "<cfdi:Receptor Rfc=""CCC010101CCC"" Nombre=""Cliente Uno"""))
        ConfigureImports(folder)
        OptionTests.RunClean("GAB")

        Dim after = MarchSales()
        Assert.Equal(before.Item1 + 1, after.Item1)
        Assert.Equal(before.Item2 + 1160D, after.Item2)
    End Sub

End Class
