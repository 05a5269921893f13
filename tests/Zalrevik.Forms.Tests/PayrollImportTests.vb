Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

''' <summary>A payroll receipt through GBD (a folder, and one file through "Importar xml") and GIM, and into GBC's text file.</summary>
Public Class PayrollImportTests

    Public Sub New()
        StartProgram("FormsPayroll")
    End Sub

    ''' <summary>The receipt is reported imported, gMaestra keeps its payroll fields and gRecibos a row per perception and deduction, tied to its voucher header.</summary>
    <Theory>
    <InlineData("GBD", "SearchBarButtonItem")>
    <InlineData("GBD", "ImportXMLBarButtonItem")>
    <InlineData("GIM", "")>
    Public Sub StoresTheReceiptWithItsPayrollFields_AndARowPerMovement(ByVal Code As String, ByVal Button As String)
        Dim uuid = Guid.NewGuid().ToString().ToUpper
        Dim file = WritePayroll(IO.Path.Combine(Environment.CurrentDirectory, "Recibos" & Date.Now.Ticks), uuid, "T" & uuid.Substring(0, 12))
        ConfigureImports(IO.Path.GetDirectoryName(file))
        Dim grid As DataTable = Nothing
        ' GIM True searches the configured folder as it opens and closes when done; Mono's open-file dialog has its file name box focused.
        OptionTests.RunClean(Code, Function(f)
                                       Select Case f.GetType().Name
                                           Case "BulkXmlImportForm"
                                               f.BeginInvoke(New Action(Sub()
                                                                            Field(Of DevExpress.XtraBars.BarButtonItem)(f, Button).PerformClick()
                                                                            grid = Field(Of DevExpress.XtraGrid.GridControl)(f, "ValidatedFilesGridControl").DataSource
                                                                            f.Close()
                                                                        End Sub))
                                           Case "ComprobanteImportForm"
                                               AddHandler f.FormClosing, Sub() grid = Field(Of DevExpress.XtraGrid.GridControl)(f, "ValidatedFilesGridControl").DataSource
                                           Case "DialogForm"
                                               f.ActiveControl.Text = file
                                               f.AcceptButton.PerformClick()
                                           Case Else
                                               Return False
                                       End Select
                                       Return True
                                   End Function, If(Code = "GIM", {"True"}, Nothing))
        Assert.Equal("Importado ok", grid.Rows(0)("ResultMessage"))
        Dim maestra = New CLS_gMaestraBAL().GetEntityObjectsByUUID(uuid)
        Assert.Equal(uuid.Replace("-", ""), maestra.ClaveNomina)
        Assert.Equal("04", maestra.PeriodicidadPago)
        Assert.Equal(#3/15/2026#, maestra.FechaPago)
        Assert.NotEmpty(maestra.TipoNomina)
        Assert.Equal(IO.File.ReadAllText(file), maestra.XML)
        Dim recibos = New CLS_BookDataset("gRecibos", "ClaveNomina = '" & maestra.ClaveNomina & "'").HeaderTable.Rows.Cast(Of DataRow)
        Assert.Equal({"D", "D", "P"}, recibos.Select(Function(r) r("TipoMovimiento").ToString()).OrderBy(Function(t) t))
        Assert.All(recibos, Sub(r) Assert.Equal(New CLS_gComprobanteBAL().GetEntityObject(maestra.ID).Id, CInt(r("ComprobanteId"))))
    End Sub

    ''' <summary>GBC's screen, answered: the input and output folders typed in, Generar clicked, the screen closed.</summary>
    Private Shared Function ExportTxt(ByVal Input As String, ByVal Output As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "PayrollTxtExportForm" Then Return False
                   f.BeginInvoke(New Action(Sub()
                                                Field(Of DevExpress.XtraEditors.ButtonEdit)(f, "DirEntradaButtonEdit").Text = Input
                                                Field(Of DevExpress.XtraEditors.ButtonEdit)(f, "DirSalidaButtonEdit").Text = Output
                                                Field(Of DevExpress.XtraBars.BarButtonItem)(f, "GenerarBarButtonItem").PerformClick()
                                                f.Close()
                                            End Sub))
                   Return True
               End Function
    End Function

    ''' <summary>GBC writes a line for the receipt, with its UUID, into the company's file named RFC_nomina.txt in the output folder.</summary>
    <Fact>
    Public Sub GBC_WritesTheReceiptsLine_IntoTheCompanysNominaTxt()
        ConfigureImports()
        Dim uuid = Guid.NewGuid().ToString().ToUpper, output = IO.Path.Combine(Environment.CurrentDirectory, "Txt" & Date.Now.Ticks)
        Dim input = IO.Path.GetDirectoryName(WritePayroll(IO.Path.Combine(Environment.CurrentDirectory, "Recibos" & Date.Now.Ticks), uuid, "T" & uuid.Substring(0, 12)))
        IO.Directory.CreateDirectory(output)
        OptionTests.RunClean("GBC", ExportTxt(input, output))
        Assert.Contains("|" & uuid & "|", IO.File.ReadAllText(IO.Path.Combine(output, "BBB010101BBB_nomina.txt")))
    End Sub

    ''' <summary>A receipt whose payment date is no date gets no line, and GBC names it instead of reporting success.</summary>
    <Fact>
    Public Sub GBC_NamesTheReceiptItCouldNotWrite()
        ConfigureImports()
        Dim uuid = Guid.NewGuid().ToString().ToUpper, output = IO.Path.Combine(Environment.CurrentDirectory, "Txt" & Date.Now.Ticks)
        Dim file = WritePayroll(IO.Path.Combine(Environment.CurrentDirectory, "Recibos" & Date.Now.Ticks), uuid, "T" & uuid.Substring(0, 12))
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("FechaPago=""2026-03-15""", "FechaPago=""15/03/2026"""))
        IO.Directory.CreateDirectory(output)
        Dim run = RunOption("GBC", ExportTxt(IO.Path.GetDirectoryName(file), output))
        Assert.False(run.Saw("con exito"), String.Join(" || ", run.Seen))
        Assert.True(run.Saw(uuid & ".xml"), String.Join(" || ", run.Seen))
    End Sub

    ''' <summary>With the workers' concepts ticked, GIM imports a receipt whose perception key has a quote, and keeps that key as a concept.</summary>
    <Fact>
    Public Sub GIM_ImportsAReceiptWhosePerceptionKeyHasAQuote()
        Dim uuid = Guid.NewGuid().ToString().ToUpper, clave = "P'" & uuid.Substring(0, 8)
        Dim file = WritePayroll(IO.Path.Combine(Environment.CurrentDirectory, "Comilla" & Date.Now.Ticks), uuid, "T" & uuid.Substring(0, 12))
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("Clave=""P001""", "Clave=""" & clave & """"))
        Dim info = ConfigureImports(IO.Path.GetDirectoryName(file))
        info.AutoImportTrabajadorProducts = True
        Call New CLS_GeneralConfigBAL().Save(info)
        OptionTests.RunClean("GIM", Function(f) f.GetType().Name = "ComprobanteImportForm", {"True"})
        Assert.NotNull(New CLS_gMaestraBAL().GetEntityObjectsByUUID(uuid))
        Assert.Single(New CLS_BookDataset("eProductTrabajador", "Clave = 'P''" & uuid.Substring(0, 8) & "'").HeaderTable.Rows)
    End Sub

End Class
