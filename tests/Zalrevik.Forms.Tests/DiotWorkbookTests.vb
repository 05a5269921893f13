Imports LORVAVEX.PROCNASA.BackgroundTask
Imports Xunit

''' <summary>Option GJR: the DIOT of a month from the supplier vouchers imported, saved as its workbook.</summary>
Public Class DiotWorkbookTests

    ''' <summary>
    ''' xUnit builds a new instance for each test. Each test therefore starts the program on the
    ''' FormsResults catalogue and first imports the field equivalences from the repository's
    ''' gFieldsImport.csv.
    ''' </summary>
    Public Sub New()
        StartProgram("FormsResults")
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion", "src", "gFieldsImport.csv")).ImportarCSV()
    End Sub

    ''' <summary>Lets the screen's background work run to its end (its steps come back on this thread).</summary>
    Private Shared Sub WaitFor(ByVal Callback As CLS_BackgroundCallBack)
        ' The wait is capped at 60 seconds. On timeout the loop simply ends, and nothing here
        ' fails the test.
        Dim until = Date.Now.AddSeconds(60)
        ' The loop ends once the callback has no thread or its thread has finished. DoEvents pumps
        ' the message queue so that steps the worker sends back to this thread can run, with a 20
        ' ms pause between passes.
        While Callback.ThreadToRun IsNot Nothing AndAlso Callback.ThreadToRun.IsAlive AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>As the user does it: March 2026, Buscar, Generar DIOT, Generar Excel DIOT (its save dialog answered apart).</summary>
    Private Shared Sub SaveWorkbook(ByVal Screen As Form)
        ' The callback is read once from the form's field, and each WaitFor below watches its
        ' current thread.
        Dim callback = Field(Of CLS_BackgroundCallBack)(Screen, "Callback")
        Field(Of DevExpress.XtraEditors.ComboBoxEdit)(Screen, "YearsComboBoxEdit").EditValue = 2026
        ' Index 2 is the third month of the list, March.
        Field(Of DevExpress.XtraEditors.ComboBoxEdit)(Screen, "MonthsComboBoxEdit").SelectedIndex = 2
        ' Each click waits for its background work to end before the next one, so Generar DIOT
        ' works on the finished search and the Excel save on the finished DIOT.
        Field(Of DevExpress.XtraEditors.SimpleButton)(Screen, "SearchSimpleButton").PerformClick()
        WaitFor(callback)
        Field(Of DevExpress.XtraBars.BarButtonItem)(Screen, "GenerateDIOTButtonItem").PerformClick()
        WaitFor(callback)
        Field(Of DevExpress.XtraBars.BarButtonItem)(Screen, "SaveExcelBarButtonItem").PerformClick()
        WaitFor(callback)
        Screen.Close()
    End Sub

    <Fact>
    Public Sub GJR_SumsEachSuppliersVouchersInOneRowOfTheWorkbook()
        ' The ticks keep the folder new, so only this test's two vouchers are imported from it.
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Diot" & Date.Now.Ticks)
        ' The fiscal id is D plus eleven uppercase hex digits from a GUID, twelve characters in
        ' all, so its row in the sheet belongs to this test alone.
        Dim rfc = "D" & Guid.NewGuid().ToString("N").Substring(0, 11).ToUpper
        For Each folio In {"31", "32"}
            ' In each voucher the supplier RFC AAA010101AAA is replaced with the new id, so folios
            ' 31 and 32 both come from one supplier.
            Dim path = WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper, folio)
            IO.File.WriteAllText(path, IO.File.ReadAllText(path).Replace("AAA010101AAA", rfc))
        Next
        ' The import settings point at the new folder before GAB runs over it.
        ConfigureImports(folder)
        OptionTests.RunClean("GAB")

        Dim book = IO.Path.Combine(Environment.CurrentDirectory, "DIOT" & Date.Now.Ticks & ".xls")
        Dim run = OptionTests.RunClean("GJR", Function(f)
                                                  ' The DIOT screen runs the whole sequence in a
                                                  ' queued action. The file dialog that the Excel
                                                  ' button opens is answered with the workbook path.
                                                  If f.GetType().Name = "DiotForm" Then
                                                      f.BeginInvoke(New Action(Sub() SaveWorkbook(f)))
                                                  ElseIf f.GetType().Name = "DialogForm" Then
                                                      f.BeginInvoke(New Action(Sub() FieldEquivalencesTests.ChooseFile(f, book)))
                                                  Else
                                                      Return False
                                                  End If
                                                  Return True
                                              End Function)
        ' The workbook exists only if every step, the save dialog included, went through.
        Assert.True(IO.File.Exists(book), String.Join(" || ", run.Seen))

        ' The period in C3; from row 6 one row a supplier: type 04, operation 85, RFC, and its 16% base in column H.
        Dim sheet = SpreadsheetGear.Factory.GetWorkbook(book).Worksheets(0)
        ' Convert.ToString turns an empty cell into an empty string, which is what ends the row
        ' scan below.
        Dim text = Function(cell As String) Convert.ToString(sheet.Cells(cell).Value)
        Assert.Equal("Marzo de 2026", text("C3"))
        ' Scans column A from row 6 for up to 1000 rows and stops at the first empty cell.
        Dim rows = Enumerable.Range(6, 1000).TakeWhile(Function(r) text("A" & r) <> "")
        ' Assert.Single requires exactly one row with this RFC, so the two vouchers must be summed
        ' rather than listed apart.
        Dim row = Assert.Single(rows, Function(r) text("C" & r) = rfc)
        Assert.Equal({4, 85}, {CInt(text("A" & row)), CInt(text("B" & row))})
        ' Column H holds 2000, summed from both vouchers.
        Assert.Equal(2000D, CDec(text("H" & row)))
    End Sub

    ''' <summary>An import paid in February 2026 (record 505) with its import VAT of 1600 (record 510); no voucher of that month. Returns its supplier's fiscal id.</summary>
    Private Shared Function ImportDeclaration() As String
        ' A new folder per call keeps the two record files apart from those of earlier runs.
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "DataStage" & Date.Now.Ticks)
        IO.Directory.CreateDirectory(folder)
        ' Ticks modulo 10,000,000 give a number of up to seven digits. For example, ticks ending
        ' in 1234567 give the pedimento 1234567 and the fiscal id TAX1234567.
        Dim pedimento = CStr(Date.Now.Ticks Mod 10000000), fiscal = "TAX" & pedimento
        Dim files As New DataTable
        files.Columns.Add("FilePath") : files.Columns.Add("Type")
        For Each record In {({"505", "PaisFacturacion|IndentFiscalProveedor|ProveedorMercancia", "USA|" & fiscal & "|Foreign Supplier"}),
                            ({"510", "ClaveContribucion|FormaPago|ImportePago", "3|0|1600"})}
            Dim path = IO.Path.Combine(folder, "1_" & record(0) & ".asc")
            ' Each file holds a pipe-separated header and one data row. The first four columns,
            ' ending with the payment date 2026-02-10, are the same in both records.
            IO.File.WriteAllLines(path, {"Patente|Pedimento|SeccionAduanera|FechaPagoReal|" & record(1), "3429|" & pedimento & "|470|2026-02-10|" & record(2)})
            ' The Type column tells ImportFiles which record each file holds.
            files.Rows.Add(path, record(0))
        Next
        ' The files go straight into the DIOT business layer rather than through a screen.
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT.CLS_DIOT_BAL().ImportFiles(files)
        ConfigureImports()
        Return fiscal
    End Function

    <Fact>
    Public Sub GJR_ListsTheMonthsImportDeclarations_WhenNoVoucherApplies()
        Dim fiscal = ImportDeclaration()

        Dim diot As DataTable = Nothing
        Dim run = OptionTests.RunClean("GJR", Function(f)
                                        If f.GetType().Name <> "DiotForm" Then Return False
                                        f.BeginInvoke(New Action(Sub()
                                                                     Dim callback = Field(Of CLS_BackgroundCallBack)(f, "Callback")
                                                                     Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "YearsComboBoxEdit").EditValue = 2026
                                                                     ' Index 1 is February, the month in which the
                                                                     ' declaration was paid.
                                                                     Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "MonthsComboBoxEdit").SelectedIndex = 1
                                                                     Field(Of DevExpress.XtraEditors.SimpleButton)(f, "SearchSimpleButton").PerformClick()
                                                                     WaitFor(callback)
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "GenerateDIOTButtonItem").PerformClick()
                                                                     WaitFor(callback)
                                                                     ' dtDiot is read in the queued action, after both
                                                                     ' steps have ended and before the form closes.
                                                                     diot = Field(Of DataTable)(f, "dtDiot")
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)

        ' The foreign supplier's row: its taxed base is the import VAT over 16%.
        Assert.True(diot IsNot Nothing, String.Join(" || ", run.Seen))
        ' The filter matches the fiscal id from ImportDeclaration, and Assert.Single requires
        ' exactly one row for it.
        Dim row = Assert.Single(diot.Select(String.Format("IDFISCAL = '{0}'", fiscal)))
        ' 1600 of import VAT over 16% gives 1600 / 0.16 = 10000.
        Assert.Equal(10000D, CDec(row("VALORACTOSBYS16%")))
    End Sub

    <Fact>
    Public Sub GJR2_ADoubleClickOnAPivotCell_ShowsItsInvoicesWithTheirPayments()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "DiotPivot" & Date.Now.Ticks)
        ' The invoice (folio 51) and the voucher that becomes its payment (folio 52) go to a new
        ' folder. The invoice's UUID is kept to find its row later.
        Dim invoice = Guid.NewGuid().ToString().ToUpper, payment = WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper, "52")
        WriteCfdi(folder, invoice, "51")
        ' The second voucher made a payment of the first one on March 20, 2026.
        IO.File.WriteAllText(payment, IO.File.ReadAllText(payment).Replace("TipoDeComprobante=""I""", "TipoDeComprobante=""P""").Replace("<cfdi:Complemento>",
            "<cfdi:Complemento><pago10:Pagos xmlns:pago10=""http://www.sat.gob.mx/Pagos"" Version=""1.0""><pago10:Pago FechaPago=""2026-03-20T00:00:00"" FormaDePagoP=""03"" MonedaP=""MXN"" Monto=""1160"">" &
            "<pago10:DoctoRelacionado IdDocumento=""" & invoice & """ MonedaDR=""MXN"" MetodoDePagoDR=""PPD"" NumParcialidad=""1"" ImpSaldoAnt=""1160"" ImpPagado=""1160"" ImpSaldoInsoluto=""0""/></pago10:Pago></pago10:Pagos>"))
        ' The import settings point at the new folder before GAB runs over both vouchers.
        ConfigureImports(folder)
        OptionTests.RunClean("GAB")

        Dim shown As DataTable = Nothing
        Dim run = OptionTests.RunClean("GJR2", Function(f)
                                         If f.GetType().Name <> "DiotReportForm" Then Return False
                                         f.BeginInvoke(New Action(Sub()
                                                                      Dim callback = Field(Of CLS_BackgroundCallBack)(f, "Callback")
                                                                      Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "YearsComboBoxEdit").EditValue = 2026
                                                                      ' Index 2 is March, the month of the payment.
                                                                      Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "MonthsComboBoxEdit").SelectedIndex = 2
                                                                      Field(Of DevExpress.XtraEditors.SimpleButton)(f, "SearchSimpleButton").PerformClick()
                                                                      WaitFor(callback)
                                                                      ' A double-click on the pivot's grand total.
                                                                      Dim pivot = Field(Of DataGridView)(Field(Of Object)(f, "FacturasPivotGridControl"), "_grid")
                                                                      ' OnCellDoubleClick is protected, so it is invoked
                                                                      ' by reflection on the pivot's inner grid at its
                                                                      ' last column and last row. This raises the same
                                                                      ' CellDoubleClick handlers that a user's
                                                                      ' double-click would.
                                                                      GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(pivot,
                                                                          {New DataGridViewCellEventArgs(pivot.ColumnCount - 1, pivot.RowCount - 1)})
                                                                      ' TryCast leaves shown as Nothing when the grid's
                                                                      ' data source is not a DataTable, and the assertions
                                                                      ' below then fail.
                                                                      shown = TryCast(Field(Of DevExpress.XtraGrid.GridControl)(f, "FacturasGridControl").DataSource, DataTable)
                                                                      f.Close()
                                                                  End Sub))
                                         Return True
                                     End Function)

        ' No text naming CellDoubleClick may have appeared during the run.
        Assert.False(run.Saw("CellDoubleClick"), String.Join(" || ", run.Seen))
        Dim row = Assert.Single(shown.Select(String.Format("UUID = '{0}'", invoice)))
        ' The invoice row must have exactly one child through FacturasPagos, and that payment must
        ' carry the 1160 paid.
        Assert.Equal(1160D, CDec(Assert.Single(row.GetChildRows("FacturasPagos"))("ImpPagado")))
    End Sub

    ''' <summary>Opens GJR2 and runs its LoadData on the form's worker for each action in turn, over a month of 2026; Read then reads the form before it closes.</summary>
    Private Shared Function LoadData(ByVal Month As Integer, ByVal Actions As String(), ByVal Read As Action(Of Form)) As DialogWatcher
        ' Only DiotReportForm is acted on; every other form makes the callback return False.
        Return RunOption("GJR2", Function(f)
                                     If f.GetType().Name <> "DiotReportForm" Then Return False
                                     f.BeginInvoke(New Action(Sub()
                                                                  Dim callback = Field(Of CLS_BackgroundCallBack)(f, "Callback")
                                                                  For Each accion In Actions
                                                                      ' Each action runs LoadData(2026, Month, action) by
                                                                      ' reflection on a new thread handed to the form's
                                                                      ' callback. WaitFor lets each load end before the
                                                                      ' next starts, so the loads run one after another on
                                                                      ' the same form.
                                                                      callback.RunMethod(New Threading.Thread(Sub() f.GetType().GetMethod("LoadData", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {2026, Month, accion})))
                                                                      WaitFor(callback)
                                                                  Next
                                                                  ' Read sees the form's state after the last load and
                                                                  ' before the form closes.
                                                                  Read(f)
                                                                  f.Close()
                                                              End Sub))
                                     Return True
                                 End Function)
    End Function

    ''' <summary>GJR2's "pagos" load, twice as a second search would run it, nests each month's payments under their invoices.</summary>
    <Fact>
    Public Sub GJR2_ThePagosLoad_RelatesTheInvoicesToTheirPayments()
        Dim ds As DataSet = Nothing
        ' Two pagos loads in a row make the second one run over the DataSet that the first left
        ' behind.
        Dim run = LoadData(3, {"pagos", "pagos"}, Sub(f) ds = Field(Of DataSet)(f, "ds"))
        ' No text naming LoadData may have appeared during either load.
        Assert.False(run.Saw("LoadData"), String.Join(" || ", run.Seen))
        ' After the second load, the Pagos relation must still have the DataSet's second table as
        ' its child.
        Assert.Same(ds.Tables(1), ds.Relations("Pagos").ChildTable)
    End Sub

    ''' <summary>GJR2's "DIOT" load after its "pagos" load lists the month's import declarations when no voucher applies.</summary>
    <Fact>
    Public Sub GJR2_TheDiotLoad_ListsTheMonthsImportDeclarations_WhenNoVoucherApplies()
        Dim fiscal = ImportDeclaration()
        Dim diot As DataTable = Nothing
        ' Month 2 is February, when the declaration was paid; the pagos load runs first, and the
        ' DIOT load follows it on the same form.
        Dim run = LoadData(2, {"pagos", "DIOT"}, Sub(f) diot = Field(Of DataTable)(f, "dtDiot"))
        Assert.True(diot IsNot Nothing, String.Join(" || ", run.Seen))
        Dim row = Assert.Single(diot.Select(String.Format("IDFISCAL = '{0}'", fiscal)))
        ' As with GJR, 1600 of import VAT over 16% is 10000.
        Assert.Equal(10000D, CDec(row("VALORACTOSBYS16%")))
    End Sub

End Class
