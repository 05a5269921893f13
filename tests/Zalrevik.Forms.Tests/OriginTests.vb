Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

''' <summary>The origin of a voucher for the company as GBD stores it.</summary>
Public Class OriginTests

    Public Sub New()
        StartProgram("FormsImport")
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "004_LORVAVEXMINETRASatelitesZalrevik", "src", "gFieldsImport.csv")) With {
            .ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString}.ImportarCSV()
    End Sub

    ''' <summary>Invoices received and issued by the company, one after the other: each voucher header (gComprobante) keeps its own file's origin, as gMaestra does.</summary>
    <Fact>
    Public Sub GBD_StoresEachHeaderWithItsOwnFilesOrigin()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Origen" & Date.Now.Ticks)
        Dim files = Enumerable.Range(0, 4).Select(Function(i) Tuple.Create(WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper, CStr(40 + i), i Mod 2 = 1), i Mod 2 = 1)).ToList()
        ConfigureImports(folder)
        OptionTests.RunClean("GBD", Function(f)
                                        If f.GetType().Name <> "BulkXmlImportForm" Then Return False
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        For Each file In files
            Dim maestra = New CLS_gMaestraBAL().GetEntityObjectsByUUID(IO.Path.GetFileNameWithoutExtension(file.Item1))
            Assert.Equal(If(file.Item2, "Clientes", "Proveedores"), maestra.Origen)
            Assert.Equal(maestra.Origen, New CLS_gComprobanteBAL().GetEntityObject(maestra.ID).Origen)
        Next
    End Sub

End Class
