Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Xunit

''' <summary>The import jobs: a folder of CFDI XML files into gMaestra.</summary>
Public Class ImportTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so each test gets its own program
    ''' start and freshly loaded equivalences before it runs any option.
    ''' </summary>
    Public Sub New()
        StartProgram("FormsImport")
        ' The field equivalences the import writes through, as option GKC loads them from the CSV that ships.
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion", "src", "gFieldsImport.csv")) With {
            .ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString}.ImportarCSV()
    End Sub

    <Fact>
    Public Sub GAB_ImportsTheConfiguredFolder_AndReportsABadFile()
        ' The folder name carries the tick count, so each run reads only its own files.
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Emitidas" & Date.Now.Ticks)
        Dim a = Guid.NewGuid().ToString().ToUpper, b = Guid.NewGuid().ToString().ToUpper
        ' The first file's text is kept so it can be compared later with the XML stored for it in
        ' gMaestra.
        Dim xml = IO.File.ReadAllText(WriteCfdi(folder, a, "1"))
        WriteCfdi(folder, b, "2")
        ' The file holds unterminated XML that cannot be parsed, so the run has one failing file
        ' among three.
        IO.File.WriteAllText(IO.Path.Combine(folder, "roto.xml"), "<cfdi:Comprobante esto no es xml")
        ConfigureImports(folder)

        Dim grid As DataTable = Nothing
        ' The callback takes the validated-files grid whenever XmlImportForm appears and always
        ' answers False, leaving the screen as it is.
        Dim run = OptionTests.RunClean("GAB", Function(f)
                                                   If f.GetType().Name = "XmlImportForm" Then grid = TryCast(Field(Of Object)(f, "ValidatedFilesGridControl").DataSource, DataTable)
                                                   Return False
                                               End Function)
        ' The entry of the form "screen name|" shows the run met XmlImportForm; on failure,
        ' everything seen is listed.
        Assert.True(run.Saw("XmlImportForm|"), String.Join(" || ", run.Seen))
        Dim maestra As New CLS_gMaestraBAL
        ' Either case of the UUID is accepted, since the test does not fix the case the import
        ' stores.
        Assert.True(maestra.ExistComprobante(a.ToLower) OrElse maestra.ExistComprobante(a), String.Join(" || ", run.Seen))
        Assert.True(maestra.ExistComprobante(b.ToLower) OrElse maestra.ExistComprobante(b))
        ' The stored XML must equal the file's text exactly.
        Assert.Equal(xml, maestra.GetEntityObjectsByUUID(a).XML)
        Assert.NotNull(grid)
        ' The grid has three rows: the two vouchers and the broken file.
        Assert.Equal(3, grid.Rows.Count)
        ' The bad file is listed with its error, not imported, and moved to the error folder; the good ones to the processed one.
        Dim bad = grid.Rows.Cast(Of DataRow).Single(Function(r) r("FileName").ToString() = "roto.xml")
        Assert.False(String.IsNullOrWhiteSpace(bad("ResultMessage").ToString()))
        ' A DBNull or 0 in IdgMaestra means no gMaestra record was made for the broken file.
        Assert.True(IsDBNull(bad("IdgMaestra")) OrElse CInt(bad("IdgMaestra")) = 0)
        Assert.True(IO.File.Exists(IO.Path.Combine(Environment.CurrentDirectory, "Errores", "roto.xml")))
        ' A good file is moved, under its UUID name, into Procesados beneath the working
        ' directory.
        Assert.True(IO.File.Exists(IO.Path.Combine(Environment.CurrentDirectory, "Procesados", a & ".xml")))
        ' All three files must have left the watched folder.
        Assert.Empty(IO.Directory.GetFiles(folder))

        ' The log (option GAJ) has an entry for each file, the bad one too.
        Dim log As DataTable = Nothing
        ' GAJ's screen xEBC560013 exposes its rows through SubsetGridControl; other screens are
        ' left as they are.
        OptionTests.RunClean("GAJ", Function(f)
                                        If f.GetType().Name = "xEBC560013" Then log = TryCast(Field(Of Object)(f, "SubsetGridControl").DataSource, DataTable)
                                        Return False
                                    End Function)
        Assert.NotNull(log)
        ' The function is True when any cell of any log row contains the text, ignoring case, so a
        ' UUID inside a longer message still counts.
        Dim mentions = Function(text As String) log.Rows.Cast(Of DataRow).Any(Function(r) r.ItemArray.Any(Function(v) v.ToString().IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0))
        ' On failure the message lists the log's column names, to show where a UUID could have
        ' been written.
        Assert.True(mentions(a), "log: " & String.Join(" / ", log.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
        Assert.True(mentions(b))
        Assert.True(mentions("roto.xml"))
    End Sub

    ''' <summary>The vouchers and total of March 2026 in an annual report (option GBH: purchases, GBG: sales).</summary>
    Friend Shared Function MarchFigures(ByVal Code As String) As Tuple(Of Integer, Decimal)
        ' data stays Nothing if ReportGridForm never appears, and the NotNull check below then
        ' fails.
        Dim data As DataTable = Nothing
        RunOption(Code, Function(f)
                             If f.GetType().Name = "ReportGridForm" Then data = CType(Field(Of Object)(f, "Grid").DataSource, DataTable)
                             Return False
                         End Function)
        Assert.NotNull(data)
        ' The row is the one whose Anio and Mes match the year and month the test vouchers carry.
        Dim row = data.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CInt(r("Anio")) = 2026 AndAlso CInt(r("Mes")) = 3)
        ' When no such row exists yet, both figures are zero, so "before plus what was added"
        ' still holds for the first import of that month.
        If row Is Nothing Then Return Tuple.Create(0, 0D)
        Return Tuple.Create(CInt(row("Comprobantes")), CDec(row("Total")))
    End Function

    <Fact>
    Public Sub GBD_BulkImportsTheConfiguredFolder_AndThePurchasesReportCountsThem()
        ' The figures are taken before importing, so the check holds whatever earlier tests
        ' stored.
        Dim before = MarchFigures("GBH")
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Bulk" & Date.Now.Ticks)
        Dim a = Guid.NewGuid().ToString().ToUpper, b = Guid.NewGuid().ToString().ToUpper
        WriteCfdi(folder, a, "7")
        WriteCfdi(folder, b, "8")
        ConfigureImports(folder)
        ' SearchBarButtonItem runs the bulk import of the configured folder; the callback closes
        ' the screen right after and answers True, since it has driven the screen itself.
        Dim run = OptionTests.RunClean("GBD", Function(f)
                                                   If f.GetType().Name <> "BulkXmlImportForm" Then Return False
                                                   f.BeginInvoke(New Action(Sub()
                                                                                Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                                f.Close()
                                                                            End Sub))
                                                   Return True
                                               End Function)
        Dim maestra As New CLS_gMaestraBAL
        ' Either case of the UUID is accepted; on failure, what the run saw is listed.
        Assert.True(maestra.ExistComprobante(a.ToLower) OrElse maestra.ExistComprobante(a), String.Join(" || ", run.Seen))
        ' Each voucher's gMaestra and gComprobante rows take their document number as the identity CVE_ENC.
        For Each book In {"gMaestra", "gComprobante"}
            ' The filter reads both of this run's vouchers from each book's header table, and
            ' there must be exactly two rows.
            Dim rows = New CLS_BookDataset(book, String.Format("uuid IN ('{0}','{1}')", a, b)).HeaderTable.Rows.Cast(Of DataRow)
            Assert.Equal(2, rows.Count)
            ' In each row, NUM_DOC must equal CVE_ENC.
            Assert.All(rows, Sub(r) Assert.Equal(r("NUM_DOC"), r("CVE_ENC")))
        Next
        Dim after = MarchFigures("GBH")
        ' The report must show two vouchers more and 2320 more in total, that is 2 × 1160, the
        ' total each written voucher carries.
        Assert.Equal(before.Item1 + 2, after.Item1)
        Assert.Equal(before.Item2 + 2320D, after.Item2)
    End Sub

    ''' <summary>The same invoice through GAB (ImportCore's loader) and through GBD (Core's bulk import) is stored alike.</summary>
    <Fact>
    Public Sub GAB_And_GBD_StoreTheSameVoucherTheSameWay()
        ' One tick stamp names both folders, Gab and Gbd, so they are new to this run and kept
        ' apart.
        Dim stamp = Date.Now.Ticks
        Dim a = Guid.NewGuid().ToString().ToUpper, b = Guid.NewGuid().ToString().ToUpper
        WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Gab" & stamp), a, "11")
        ConfigureImports(IO.Path.Combine(Environment.CurrentDirectory, "Gab" & stamp))
        OptionTests.RunClean("GAB", Function(f) False)
        ' GBD's folder also holds invoices issued and received by the company, one after the other.
        Dim roles = Enumerable.Range(0, 4).Select(Function(i) Tuple.Create(If(i = 0, b, Guid.NewGuid().ToString().ToUpper), i Mod 2 = 1)).ToList()
        ' Item2 becomes WriteCfdi's fourth argument, the one CancelFirstVoucher passes by name as
        ' Issued.
        roles.ForEach(Sub(r) WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Gbd" & stamp), r.Item1, "11", r.Item2))
        ConfigureImports(IO.Path.Combine(Environment.CurrentDirectory, "Gbd" & stamp))
        OptionTests.RunClean("GBD", Function(f)
                                        If f.GetType().Name <> "BulkXmlImportForm" Then Return False
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        Dim maestra As New CLS_gMaestraBAL
        ' Voucher a came through GAB and voucher b through GBD.
        Dim ga = maestra.GetEntityObjectsByUUID(a), gb = maestra.GetEntityObjectsByUUID(b)
        Assert.NotNull(ga)
        Assert.NotNull(gb)
        Assert.Equal("ingreso", gb.TipoComprobante)
        Assert.Equal("Marzo", gb.Mes)
        ' Each pair is (GAB value, GBD value); numbers and flags go through CStr so one loop can
        ' compare them all as text.
        For Each v In {Tuple.Create(ga.TipoComprobante, gb.TipoComprobante), Tuple.Create(ga.Mes, gb.Mes), Tuple.Create(CStr(ga.Año), CStr(gb.Año)),
                       Tuple.Create(ga.Origen, gb.Origen), Tuple.Create(CStr(ga.Total), CStr(gb.Total)), Tuple.Create(CStr(ga.AgrupacionId), CStr(gb.AgrupacionId)),
                       Tuple.Create(CStr(ga.IsValid), CStr(gb.IsValid)), Tuple.Create(ga.Informacion, gb.Informacion)}
            ' Assert.Equal takes the expected value first, so GBD's value is the reference.
            Assert.Equal(v.Item2, v.Item1)
        Next
        ' Both write the voucher's header (gComprobante) for their gMaestra record.
        Dim ca = New CLS_gComprobanteBAL().GetEntityObject(ga.ID), cb = New CLS_gComprobanteBAL().GetEntityObject(gb.ID)
        Assert.NotNull(cb)
        Assert.NotNull(ca)
        ' The header's UUID is upper-cased before comparing, since its stored case is not fixed.
        Assert.Equal(a, ca.UUID.ToUpper)
        Assert.Equal(cb.Total, ca.Total)
        Assert.Equal(cb.Iva, ca.Iva)
        Assert.Equal(cb.EmisorRFC, ca.EmisorRFC)
        ' And its taxes (gTraslados), keyed to the gMaestra record.
        Dim tax = Function(id As Integer) New CLS_gTrasladosBAL().GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='002'", id), Nothing)
        Assert.Equal(CDec(tax(gb.ID).importe), CDec(tax(ga.ID).importe))
        Assert.Equal(tax(gb.ID).impuesto, tax(ga.ID).impuesto)
        ' Each voucher header keeps its own file's origin for the company and the file's text, as gMaestra does.
        For Each r In roles
            Dim m = maestra.GetEntityObjectsByUUID(r.Item1), c = New CLS_gComprobanteBAL().GetEntityObject(m.ID)
            Assert.Equal(If(r.Item2, "Clientes", "Proveedores"), m.Origen)
            Assert.Equal({m.Origen, m.XML}, {c.Origen, c.XML})
        Next
    End Sub

    ''' <summary>An invoice with the food-voucher complement (its own Conceptos/Concepto) through GAB is stored as any other: gMaestra, gComprobante and its concept line.</summary>
    <Fact>
    Public Sub GAB_StoresAnInvoiceWithTheFoodVoucherComplement()
        ' The folder name contains the voucher's UUID, so it is new and holds only this file.
        Dim a = Guid.NewGuid().ToString().ToUpper, path = WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Vales" & a), a, "31")
        ' The food-voucher complement is spliced in right after the opening Complemento tag, with
        ' its own Conceptos holding one Concepto of 1000.00.
        IO.File.WriteAllText(path, IO.File.ReadAllText(path).Replace("<cfdi:Complemento>", "<cfdi:Complemento><valesdedespensa:ValesDeDespensa xmlns:valesdedespensa=""http://www.sat.gob.mx/valesdedespensa"" " &
            "version=""1.0"" tipoOperacion=""monedero electrónico"" numeroDeCuenta=""0123456789"" total=""1000.00""><valesdedespensa:Conceptos><valesdedespensa:Concepto identificador=""1"" " &
            "fecha=""2026-03-10T09:00:00"" rfc=""TUNO800101AB1"" curp=""XEXX010101HNEXXXA4"" nombre=""Trabajador Uno"" importe=""1000.00""/></valesdedespensa:Conceptos></valesdedespensa:ValesDeDespensa>"))
        ConfigureImports(IO.Path.GetDirectoryName(path))
        OptionTests.RunClean("GAB", Function(f) False)
        Dim m = New CLS_gMaestraBAL().GetEntityObjectsByUUID(a)
        Assert.NotNull(m)
        Dim c = New CLS_gComprobanteBAL().GetEntityObject(m.ID)
        ' The voucher's detail rows are read by the header's Id from the detail table that
        ' CLS_MAESTRA names for gComprobante.
        Dim lines = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable("SELECT Descripcion, Importe FROM " & New LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.CLS_MAESTRA().GetDetailTableName("gComprobante") &
            " WHERE NUM_DOC = @n", LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, New SqlClient.SqlParameter("@n", c.Id))
        ' There must be exactly one detail line, the invoice's own "Pieza" of 1000 (format "0"
        ' turns 1000.00 into "1000"); the complement's Concepto adds no line.
        Assert.Equal({"Pieza", "1000"}, {lines.Rows.Cast(Of DataRow).Single()(0).ToString(), CDec(lines.Rows(0)(1)).ToString("0")})
    End Sub

    ''' <summary>With "Productos" ticked, GIM keeps one product per code: one "Sin clasificar" for the concepts that have none, and one for a code with a quote that two invoices give.</summary>
    <Fact>
    Public Sub GIM_StoresAProductOncePerCode()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Productos" & Date.Now.Ticks)
        ' The code is an apostrophe prefix plus ten hex characters from a GUID, so it is unique
        ' and carries a quote into any SQL built from it.
        Dim code = "D'" & Guid.NewGuid().ToString("N").Substring(0, 10)
        ' There are two sets of concepts: the first has two concepts with no NoIdentificacion, the
        ' second has one concept carrying the code.
        For Each concepts In {"<cfdi:Concepto ClaveProdServ=""40141609"" Cantidad=""1"" ClaveUnidad=""H87"" Descripcion=""Valvula"" ValorUnitario=""500"" Importe=""500""/>" &
                              "<cfdi:Concepto ClaveProdServ=""15121902"" Cantidad=""1"" ClaveUnidad=""KGM"" Descripcion=""Grasa"" ValorUnitario=""500"" Importe=""500""/>",
                              "<cfdi:Concepto ClaveProdServ=""40141609"" NoIdentificacion=""" & code & """ Cantidad=""2"" ClaveUnidad=""H87"" Descripcion=""Pieza"" ValorUnitario=""500"" Importe=""1000""/>"}
            ' Each set goes into two issued invoices, four files in all, so both the missing code
            ' and the quoted code arrive twice.
            For Each i In {1, 2}
                Dim path = WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper, "1", True)
                ' The regex replaces everything between the Conceptos tags with the set; the
                ' lookbehind and lookahead keep the tags themselves.
                IO.File.WriteAllText(path, Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(path), "(?<=<cfdi:Conceptos>).*(?=</cfdi:Conceptos>)", concepts))
            Next
        Next
        Dim info = ConfigureImports(folder)
        ' AutoImportProducts is the "Productos" tick, saved on the next line before GIM runs.
        info.AutoImportProducts = True
        Call New CLS_GeneralConfigBAL().Save(info)
        ' The callback answers True for ComprobanteImportForm without acting on it; "True" is
        ' passed to the option as its argument.
        OptionTests.RunClean("GIM", Function(f) f.GetType().Name = "ComprobanteImportForm", {"True"})
        ' Four concepts without a code must give a single "Sin clasificar" product.
        Assert.Single(New CLS_BookDataset("eProduct", "Clave = 'Sin clasificar'").HeaderTable.Rows)
        ' LIKE on the code without its first two characters finds the product however the quote
        ' was stored, and exactly one must exist.
        Assert.Single(New CLS_BookDataset("eProduct", "Clave LIKE '%" & code.Substring(2) & "'").HeaderTable.Rows)
    End Sub

    ''' <summary>GIM on invoices of 1, 3 and 2 concepts stores each concept line, as its file gives it, under its voucher's number.</summary>
    <Fact>
    Public Sub GIM_StoresEachInvoicesConceptLines_UnderItsVoucher()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Conceptos" & Date.Now.Ticks)
        ' The names are the attributes in the order each line gives its values, and the order the
        ' stored columns are read back.
        Dim names = {"ClaveProdServ", "NoIdentificacion", "Cantidad", "ClaveUnidad", "Unidad", "Descripcion", "ValorUnitario", "Importe", "Descuento"}
        ' There are three concept lines; for example, the second is 2.5 KGM at 100, with an import
        ' of 250 and a discount of 10.
        Dim lines = {"40141609|VB-12|5|H87|Pieza|Valvula de bola|738.51|3692.55|0", "15121902|GR-1|2.5|KGM|Kilogramo|Grasa de litio|100|250|10", "78101802|FL-9|1|E48|Servicio|Flete|57.45|57.45|0"}
        ' The three invoices hold 1, 3 and 2 of those lines (the first only, all, all but the
        ' first), each keyed by a new UUID.
        Dim invoices = New IEnumerable(Of String)() {lines.Take(1), lines, lines.Skip(1)}.ToDictionary(Function(l) Guid.NewGuid().ToString().ToUpper)
        For Each i In invoices
            Dim path = WriteCfdi(folder, i.Key)
            ' Each line becomes a Concepto by zipping the names with its |-separated values, for
            ' example ClaveProdServ="40141609" NoIdentificacion="VB-12" and so on.
            IO.File.WriteAllText(path, Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(path), "(?<=<cfdi:Conceptos>).*(?=</cfdi:Conceptos>)",
                String.Concat(i.Value.Select(Function(l) "<cfdi:Concepto " & String.Join(" ", names.Zip(l.Split("|"c), Function(n, v) n & "=""" & v & """")) & "/>"))))
        Next
        ConfigureImports(folder)
        OptionTests.RunClean("GIM", Function(f) f.GetType().Name = "ComprobanteImportForm", {"True"})
        Dim detail = New LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.CLS_MAESTRA().GetDetailTableName("gComprobante")
        For Each i In invoices
            ' The voucher's number is its gComprobante header's Id, reached through the gMaestra
            ' record for the UUID.
            Dim num = New CLS_gComprobanteBAL().GetEntityObject(New CLS_gMaestraBAL().GetEntityObjectsByUUID(i.Key).ID).Id
            ' ORDER BY idDet reads the lines in the order they were stored.
            Dim stored = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable("SELECT * FROM " & detail & " WHERE NUM_DOC = @n ORDER BY idDet",
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, New SqlClient.SqlParameter("@n", num))
            ' Each stored row is rebuilt as a |-joined line, strings as stored and numbers through
            ' Double in the invariant culture (3692.55 reads "3692.55", a zero discount "0"); the
            ' lines must equal the invoice's lines in order.
            Assert.Equal(i.Value, stored.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", names.Select(Function(n) If(TypeOf r(n) Is String, r(n), CDbl(r(n)).ToString(Globalization.CultureInfo.InvariantCulture))))))
        Next
    End Sub

    ''' <summary>A broken file in GIM's folder is a detail line of the run's multi-company log, with status ERROR and no other file's UUID, and counts as an error.</summary>
    <Fact>
    Public Sub GIM_LogsABrokenFile_AsAnErrorOfTheRun()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Roto" & Date.Now.Ticks)
        ' One good issued voucher lies beside the broken file.
        WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper, "1", True)
        Dim broken = IO.Path.Combine(folder, "roto.xml")
        IO.File.WriteAllText(broken, "<cfdi:Comprobante esto no es xml")
        ConfigureImports(folder)
        OptionTests.RunClean("GIM", Function(f) f.GetType().Name = "ComprobanteImportForm", {"True"})
        ' The lookup takes the gBitacoraMultiempresa detail row whose Archivo is the broken file's
        ' full path, and Single requires exactly one.
        Dim line = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable("SELECT NUM_DOC, Status, UUID FROM " & New LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.CLS_MAESTRA().GetDetailTableName("gBitacoraMultiempresa") &
            " WHERE Archivo = @f", LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, New SqlClient.SqlParameter("@f", broken)).Rows.Cast(Of DataRow).Single()
        Assert.Equal("ERROR", line("Status").ToString())
        ' The UUID must be empty, so no other file's UUID has been copied onto the line.
        Assert.Equal("", line("UUID").ToString())
        ' The log header of the detail's NUM_DOC must count exactly one error.
        Assert.Equal(1, CInt(New CLS_BookDataset("gBitacoraMultiempresa", "NUM_DOC = " & CInt(line("NUM_DOC"))).HeaderTable.Rows(0)("NumError")))
    End Sub

    ''' <summary>GAR fills the workers from a payroll receipt GAB imported; GAP lists the worker, keeps an edit, and its account joins the chart (GJP).</summary>
    <Fact>
    Public Sub GAR_FillsTheWorker_GAP_ListsIt_AndKeepsAnEdit()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Nomina" & Date.Now.Ticks)
        ' The RFC is "T" plus twelve hex characters, so the worker and the account "5101-" plus
        ' RFC are new to this run.
        Dim rfc = "T" & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpper, cuenta = "5101-" & rfc
        WritePayroll(folder, Guid.NewGuid().ToString().ToUpper, rfc)
        ConfigureImports(folder)
        ' GAB imports the receipt; GAR then fills the workers from it.
        OptionTests.RunClean("GAB", Function(f) False)
        RunOption("GAR")

        ' The function finds the worker's row in the grid's table by RFC, giving Nothing when it
        ' is not listed.
        Dim worker As Func(Of Form, DataRow) = Function(f) CType(Field(Of DevExpress.XtraGrid.GridControl)(f, "SubsetGridControl").DataSource, DataTable).Select("RFC = '" & rfc & "'").SingleOrDefault()
        Dim listed As DataRow = Nothing, shown As List(Of Object) = Nothing
        OptionTests.RunClean("GAP", Function(f)
                                        If f.GetType().Name <> "xEBC560013" Then Return False
                                        listed = worker(f)
                                        ' Without the worker, the screen is left as it is and
                                        ' listed stays Nothing, which fails the NotNull check.
                                        If listed Is Nothing Then Return False
                                        ' Only the visible columns' values are taken, so the name
                                        ' check below proves the name is shown, not just loaded.
                                        shown = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "SubsetGridView").Columns.Where(Function(c) c.Visible).Select(Function(c) listed(c.FieldName)).ToList()
                                        ' The account is written into the bound row before Save is
                                        ' clicked, so Save has a change to store.
                                        listed("CveCtaContable") = cuenta
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SaveBarButtonItem").PerformClick()
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        Assert.NotNull(listed)
        Assert.Equal(Departamento, listed("Departamento"))
        Assert.Contains("Trabajador Uno", shown)
        Dim kept As Object = Nothing
        ' A second run of GAP reads the account back; the null-conditional operator gives Nothing
        ' when the row is missing.
        OptionTests.RunClean("GAP", Function(f)
                                        If f.GetType().Name = "xEBC560013" Then kept = worker(f)?.Item("CveCtaContable")
                                        Return False
                                    End Function)
        Assert.Equal(cuenta, kept)
        ' The chart of accounts from CLS_DIOT_BAL must list the new account exactly once.
        Assert.Single(New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT.CLS_DIOT_BAL().getCatalogoCuentas("").Select("Cuenta = '" & cuenta & "'"))
    End Sub

    ''' <summary>With "Trabajadores" ticked, GAB writes a payroll receipt's worker with the fields GIM writes for the same receipt.</summary>
    <Fact>
    Public Sub GAB_WritesAReceiptsWorker_AsGIMWritesIt()
        ' Each option gets its own RFC, so each run writes its own eEmployee row.
        Dim rfcs = {"GAB", "GIM"}.ToDictionary(Function(c) c, Function(c) "T" & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpper)
        For Each code In rfcs.Keys
            Dim folder = IO.Path.Combine(Environment.CurrentDirectory, code & Date.Now.Ticks)
            WritePayroll(folder, Guid.NewGuid().ToString().ToUpper, rfcs(code))
            Dim info = ConfigureImports(folder)
            ' AutoImportTrabajador is the "Trabajadores" tick, saved before the option runs.
            info.AutoImportTrabajador = True
            Call New CLS_GeneralConfigBAL().Save(info)
            ' Only GIM gets the argument "True"; GAB runs with none.
            OptionTests.RunClean(code, Function(f) f.GetType().Name = "ComprobanteImportForm", If(code = "GIM", {"True"}, Nothing))
        Next
        Dim worker = Function(code As String) New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eEmployee", "RFC = '" & rfcs(code) & "'").HeaderTable.Rows.Cast(Of DataRow).Single()
        Dim gab = worker("GAB"), gim = worker("GIM")
        ' One value from the receipt is checked on GIM's row, so matching columns cannot all be
        ' blanks.
        Assert.Equal("B5510768108", gim("RegistroPatronal"))
        ' Every other column must match; NUM_DOC, RFC and NumEmpleado are left out, as the test's
        ' two records differ in them.
        For Each c In gim.Table.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName).Except({"NUM_DOC", "RFC", "NumEmpleado"})
            ' Object.Equals compares the boxed values by value, and the message names the column
            ' with both values.
            Assert.True(Equals(gim(c), gab(c)), String.Format("{0}: GIM {1}, GAB {2}", c, gim(c), gab(c)))
        Next
    End Sub

    ''' <summary>Puts the files (name, XML) in a new outside table, set up as option GKA saves it (Cancelado bound to that column, or left empty), runs GJZ's Importar, then the screen's log (Bitacora de Importación); gives back the grid and the log.</summary>
    Private Shared Function ImportThroughGJZ(ByVal Files As Tuple(Of String, String)(), Optional ByVal Cancelado As String = "Cancelado") As Tuple(Of DataTable, DataTable)
        ConfigureImports()
        ' The table name carries the tick count, so each call reads a table of its own.
        Dim table = "Externos" & Date.Now.Ticks
        Using cn As New SqlClient.SqlConnection(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            cn.Open()
            ' The columns carry the names the bindings below point to.
            Call New SqlClient.SqlCommand("CREATE TABLE " & table & " ([XML] NVARCHAR(MAX), XMLName NVARCHAR(200), Fecha DATETIME, Procesado INT, Cancelado NVARCHAR(5), RFC NVARCHAR(20))", cn).ExecuteNonQuery()
            For Each file In Files
                ' Every row starts unprocessed (0), not cancelled ('0'), under the company RFC
                ' BBB010101BBB.
                Dim insert As New SqlClient.SqlCommand("INSERT INTO " & table & " VALUES (@xml, @name, GETDATE(), 0, '0', 'BBB010101BBB')", cn)
                insert.Parameters.AddWithValue("@xml", file.Item2)
                insert.Parameters.AddWithValue("@name", file.Item1)
                insert.ExecuteNonQuery()
            Next
        End Using
        Dim sql As New SqlClient.SqlConnectionStringBuilder(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        Dim settings As New CLS_ExternalTable_Info
        ' The server settings come from the test's own connection string, so GJZ reads the table
        ' just created.
        settings.ServerConfig.Add(New CLS_ExternalTable_InfoServerConfig With {.Server = sql.DataSource, .UserName = sql.UserID, .Password = sql.Password, .DataBaseName = sql.InitialCatalog, .TableName = table})
        settings.BindingFields.Add(New CLS_ExternalTable_InfoBindingFields)
        ' PDF and PDFName are left unbound (""); Cancelado binds to the given column, or to
        ' nothing when "" is passed; the rest bind to same-named columns.
        For Each name In {"RFC", "XML", "XMLName", "PDF", "PDFName", "Fecha", "Procesado", "Cancelado"}
            settings.BindingFields(0).Field.Add(New CLS_ExternalTable_InfoBindingFieldsField With {.FieldName = name, .BindingFieldName = If(name.StartsWith("PDF"), "", If(name = "Cancelado", Cancelado, name))})
        Next
        ' The settings are written to ExternalServerConfig2.xml in the working directory, as GKA
        ' would save them.
        settings.SaveToFile("ExternalServerConfig2.xml")

        Dim gjz As Form = Nothing, grid As DataTable = Nothing, log As DataTable = Nothing
        OptionTests.RunClean("GJZ", Function(f)
                                         ' Message boxes are matched by their text, other screens
                                         ' by their type name.
                                         Select Case If(DialogWatcher.IsMessageBox(f), DialogWatcher.MessageText(f), f.GetType().Name)
                                             Case "xGDC450011"
                                                 gjz = f
                                                 ' Search runs Importar; answering True marks the
                                                 ' main screen as driven by this callback.
                                                 f.BeginInvoke(New Action(Sub() Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()))
                                                 Return True
                                             Case "Proceso finalizado correctamente"
                                                 ' The grid is copied, so later changes to the
                                                 ' screen's table do not alter what is returned.
                                                 grid = CType(Field(Of DevExpress.XtraGrid.GridControl)(gjz, "ValidatedFilesGridControl").DataSource, DataTable).Copy()
                                                 ' Then the log is opened from the same screen.
                                                 gjz.BeginInvoke(New Action(Sub() Field(Of DevExpress.XtraBars.BarButtonItem)(gjz, "ReporteBitacoraBarButtonItem").PerformClick()))
                                             Case "xEBC560013"
                                                 log = CType(Field(Of DevExpress.XtraGrid.GridControl)(f, "SubsetGridControl").DataSource, DataTable)
                                                 ' When the log screen closes, the GJZ screen is
                                                 ' closed too, which ends the run.
                                                 AddHandler f.FormClosed, Sub() gjz.BeginInvoke(New Action(AddressOf gjz.Close))
                                         End Select
                                         ' Every screen, the driven one included, then gets False
                                         ' here.
                                         Return False
                                     End Function)
        ' Only the grid is required; log can still be Nothing.
        Assert.NotNull(grid)
        Return Tuple.Create(grid, log)
    End Function

    <Fact>
    Public Sub GJZ_ListsEachFileOfTheOutsideTableWithItsResult_AndItsLogKeepsALineEach()
        ' The bad file's name contains the UUID too, so it is unique to this run.
        Dim a = Guid.NewGuid().ToString().ToUpper, bad = "roto" & a & ".xml"
        Dim run = ImportThroughGJZ({Tuple.Create(a & ".xml", IO.File.ReadAllText(WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Externos" & a), a, "21"))),
                                    Tuple.Create(bad, "<cfdi:Comprobante esto no es xml")})
        Dim grid = run.Item1, log = run.Item2
        ' One row a file in the grid, in its columns, with its result; one line a file in the log.
        Assert.Equal(2, grid.Rows.Count)
        Dim good = grid.Select("FileName = '" & a & ".xml'").Single()
        ' The good row must show the success text and the company RFC.
        Assert.Equal({"Importado ok", "BBB010101BBB"}, {good("ResultMessage").ToString(), good("RFCEmpresa").ToString()})
        ' 1160 is the total of the voucher WriteCfdi wrote.
        Assert.Equal(1160D, CDec(good("Total")))
        Assert.NotEqual("Importado ok", grid.Select("FileName = '" & bad & "'").Single()("ResultMessage"))
        Assert.NotNull(log)
        ' The log status is read per file name, in order: IMPORTADO for the good file, ERROR for
        ' the bad one.
        Assert.Equal({"IMPORTADO", "ERROR"}, {a & ".xml", bad}.Select(Function(n) log.Select("Archivo = '" & n & "'").Single()("Status").ToString()).ToArray())
    End Sub

    ''' <summary>GJM with a range of dates imports a row of the outside table stamped in the afternoon of the range's last day.</summary>
    <Fact>
    Public Sub GJM_ImportsTheOutsideRowsOfTheWholeLastDay()
        ConfigureImports()
        Dim a = Guid.NewGuid().ToString().ToUpper, table = "Migracion" & Date.Now.Ticks
        Using cn As New SqlClient.SqlConnection(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            cn.Open()
            Call New SqlClient.SqlCommand("CREATE TABLE " & table & " ([XML] NVARCHAR(MAX), XMLName NVARCHAR(200), Fecha DATETIME, Procesado INT)", cn).ExecuteNonQuery()
            ' The row is stamped in the evening of the single day the range will cover; dates
            ' picked on the screen carry no time, so the row is only found if the last day is
            ' taken whole.
            Dim insert As New SqlClient.SqlCommand("INSERT INTO " & table & " VALUES (@xml, @name, '2026-03-15 18:00', 0)", cn)
            insert.Parameters.AddWithValue("@xml", IO.File.ReadAllText(WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Migracion" & a), a, "31")))
            insert.Parameters.AddWithValue("@name", a & ".xml")
            insert.ExecuteNonQuery()
        End Using
        ' The outside server and its columns as option GJL (xGDC460010) saves them.
        Dim sql As New SqlClient.SqlConnectionStringBuilder(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        Dim settings As New CLS_ExternalTable_Info
        ' The same Key on the server settings and on the binding fields ties the two together.
        settings.ServerConfig.Add(New CLS_ExternalTable_InfoServerConfig With {.Key = "ZalrevikDefaultImport", .Server = sql.DataSource, .UserName = sql.UserID, .Password = sql.Password, .DataBaseName = sql.InitialCatalog, .TableName = table})
        settings.BindingFields.Add(New CLS_ExternalTable_InfoBindingFields With {.ConfigKey = "ZalrevikDefaultImport"})
        For Each name In {"XML", "XMLName", "PDF", "PDFName", "Fecha", "Procesado"}
            settings.BindingFields(0).Field.Add(New CLS_ExternalTable_InfoBindingFieldsField With {.FieldName = name, .BindingFieldName = If(name.StartsWith("PDF"), "", name)})
        Next
        ' The settings file is deleted in Finally, so later tests do not find it.
        settings.SaveToFile("ExternalServerConfig.xml")
        Dim gjm As Form = Nothing, grid As DataTable = Nothing
        Try
            OptionTests.RunClean("GJM", Function(f)
                                             Select Case If(DialogWatcher.IsMessageBox(f), DialogWatcher.MessageText(f), f.GetType().Name)
                                                 Case "DatabaseMigrationForm"
                                                     gjm = f
                                                     f.BeginInvoke(New Action(Sub()
                                                                                  ' Both ends of the range are the row's day, each at
                                                                                  ' midnight.
                                                                                  Field(Of DevExpress.XtraEditors.DateEdit)(f, "FInicialDateEdit").EditValue = #3/15/2026#
                                                                                  Field(Of DevExpress.XtraEditors.DateEdit)(f, "FFinalDateEdit").EditValue = #3/15/2026#
                                                                                  Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                              End Sub))
                                                     Return True
                                                 Case "Proceso finalizado correctamente"
                                                     ' The grid is copied before the screen is closed.
                                                     grid = CType(Field(Of DevExpress.XtraGrid.GridControl)(gjm, "ValidatedFilesGridControl").DataSource, DataTable).Copy()
                                                     gjm.BeginInvoke(New Action(AddressOf gjm.Close))
                                             End Select
                                             Return False
                                         End Function)
        Finally
            IO.File.Delete("ExternalServerConfig.xml")
        End Try
        ' "OK" is this screen's result text for an imported file.
        Assert.Equal("OK", grid.Select("FileName = '" & a & ".xml'").Single()("ResultMessage"))
    End Sub

    ''' <summary>A payroll receipt through GJZ (its Cancelado column left unbound) keeps its payroll fields in gMaestra as GAB and GJM keep them, and is listed under the company, its issuer.</summary>
    <Fact>
    Public Sub GJZ_StoresAPayrollReceiptsPayrollFields_AndListsItUnderTheCompany()
        ' The payroll receipt is written for the worker RFC TUNO800101AB1, and its text is kept to
        ' compare with what is stored.
        Dim a = Guid.NewGuid().ToString().ToUpper, text = IO.File.ReadAllText(WritePayroll(IO.Path.Combine(Environment.CurrentDirectory, "Externos" & a), a, "TUNO800101AB1"))
        ' "" leaves the Cancelado column unbound.
        Dim grid = ImportThroughGJZ({Tuple.Create(a & ".xml", text)}, "").Item1
        Assert.Equal({"Importado ok", "BBB010101BBB"}, {grid.Rows(0)("ResultMessage").ToString(), grid.Rows(0)("RFCEmpresa").ToString()})
        Dim stored = New CLS_gMaestraBAL().GetEntityObjectsByUUID(a)
        ' ClaveNomina is the UUID without hyphens plus "0", so "AB-12" would give "AB120"; then
        ' the payroll type, the periodicity and the payment date.
        Assert.Equal({a.Replace("-", "") & "0", "O", "04", "2026-03-15"}, {stored.ClaveNomina, stored.TipoNomina, stored.PeriodicidadPago, stored.FechaPago.ToString("yyyy-MM-dd")})
        Assert.Equal(text, stored.XML)
    End Sub

    ''' <summary>GJZ run automatically closes by itself when the outside table has nothing left to import, and, for several companies without their list (MultiEmpresaConfigTablaExterna.xml), once it has said so.</summary>
    <Theory>
    <InlineData("0", "")>
    <InlineData("1", "Process: CargarConfiguracionMultiempresa")>
    Public Sub GJZ_Automatic_ClosesByItself(ByVal Multiempresa As String, ByVal Message As String)
        Dim a = Guid.NewGuid().ToString().ToUpper
        ' The helper's run imports the table's only row, so the automatic run below finds nothing
        ' left.
        ImportThroughGJZ({Tuple.Create(a & ".xml", IO.File.ReadAllText(WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Externos" & a), a, "22")))})
        Dim started = Date.Now
        ' The watcher leaves the screen open for 60 seconds, so only the screen itself closes it sooner.
        Dim run = OptionTests.RunClean("GJZ", Function(f) f.GetType().Name = "xGDC450011", {"1", Multiempresa})
        ' The run must end under 30 seconds, well within the watcher's 60, so only the screen
        ' itself can have closed it.
        Assert.True((Date.Now - started).TotalSeconds < 30, String.Join(" || ", run.Seen))
        ' The text after the last | of each MessageBox entry is joined: "" with one company,
        ' exactly that notice with several.
        Assert.Equal(Message, String.Join("", run.Seen.Where(Function(s) s.StartsWith("MessageBox")).Select(Function(s) s.Split("|"c).Last())))
    End Sub

    ''' <summary>
    ''' GAV and GAV2 scanning the configured folder: each txt layout's receipts are imported once, the layouts go to the processed
    ''' month folder, and a layout whose two receipts are not the company's goes to the error month folder.
    ''' </summary>
    <Theory>
    <InlineData("GAV", "InvoiceImportForm")>
    <InlineData("GAV2", "xGDC110113")>
    Public Sub GAV_ImportsEachLayoutOfTheFolderOnce_AndKeepsARejectedOne(ByVal Code As String, ByVal Screen As String)
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Layouts" & Date.Now.Ticks)
        IO.Directory.CreateDirectory(folder)
        ' The header names the fields in the order each line gives them.
        Dim header = "uuid|Serie|Folio|RFCEmisor|RFCReceptor|RazonSocialEmisor|RazonSocialReceptor|FechaFacturacion|FechaTimbrado|Subtotal|Iva|Total|TipoComprobante|Origen|Moneda"
        ' Each receipt is 1000 plus 160 IVA, 1160 in all, between the given issuer and receiver.
        Dim line = Function(Uuid As String, Emisor As String, Receptor As String) String.Join("|", {Uuid, "T", "1", Emisor, Receptor, "Uno", "Dos", "2026-03-15", "2026-03-15", "1000", "160", "1160", "I", "Proveedores", "MXN"})
        Dim a = Guid.NewGuid().ToString().ToUpper, b = Guid.NewGuid().ToString().ToUpper
        IO.File.WriteAllLines(IO.Path.Combine(folder, "a.txt"), {header, line(a, "AAA010101AAA", "BBB010101BBB")})
        IO.File.WriteAllLines(IO.Path.Combine(folder, "b.txt"), {header, line(b, "AAA010101AAA", "BBB010101BBB")})
        ' c.txt holds two receipts between CCC and DDD, neither involving the company
        ' BBB010101BBB.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "c.txt"), {header, line(Guid.NewGuid().ToString(), "CCC010101CCC", "DDD010101DDD"), line(Guid.NewGuid().ToString(), "CCC010101CCC", "DDD010101DDD")})
        ConfigureImports(folder)

        Dim grid As DataTable = Nothing
        Dim run = OptionTests.RunClean(Code, Function(f)
                                                  If f.GetType().Name <> Screen Then Return False
                                                  f.BeginInvoke(New Action(Sub()
                                                                               Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                               ' The grid is read right after the click, in the
                                                                               ' same posted action, before the screen closes.
                                                                               grid = TryCast(Field(Of Object)(f, "ValidatedFilesGridControl").DataSource, DataTable)
                                                                               f.Close()
                                                                           End Sub))
                                                  Return True
                                              End Function)
        Assert.NotNull(grid)
        ' Each row becomes "FileName: ResultMessage", sorted so a.txt and b.txt come first;
        ' c.txt's message is not fixed.
        Dim messages = grid.Rows.Cast(Of DataRow).Select(Function(r) r("FileName").ToString() & ": " & r("ResultMessage").ToString()).OrderBy(Function(s) s).ToArray()
        Assert.Equal({"a.txt: Importado ok", "b.txt: Importado ok"}, messages.Take(2).ToArray())
        Dim maestra As New CLS_gMaestraBAL
        Assert.True(maestra.ExistComprobante(a) AndAlso maestra.ExistComprobante(b), String.Join(" || ", messages))
        ' The month folder is named with an underscore followed by the run's year and month
        ' digits.
        Dim month = Date.Now.ToString("_yyyyMM")
        Assert.True(IO.File.Exists(IO.Path.Combine(Environment.CurrentDirectory, "Procesados", month, "a.txt")), String.Join(" || ", messages))
        Assert.True(IO.File.Exists(IO.Path.Combine(Environment.CurrentDirectory, "Procesados", month, "b.txt")), String.Join(" || ", messages))
        Assert.True(IO.File.Exists(IO.Path.Combine(Environment.CurrentDirectory, "Errores", month, "c.txt")), String.Join(" || ", messages))
    End Sub

    ''' <summary>GAV2 with a start date picked imports a layout of the folder created after it.</summary>
    <Fact>
    Public Sub GAV2_WithAPickedStartDate_ImportsTheFoldersLayout()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Layouts" & Date.Now.Ticks)
        IO.Directory.CreateDirectory(folder)
        Dim a = Guid.NewGuid().ToString().ToUpper
        IO.File.WriteAllLines(IO.Path.Combine(folder, "a.txt"), {"uuid|Serie|Folio|RFCEmisor|RFCReceptor|RazonSocialEmisor|RazonSocialReceptor|FechaFacturacion|FechaTimbrado|Subtotal|Iva|Total|TipoComprobante|Origen|Moneda",
                                                                String.Join("|", {a, "T", "1", "AAA010101AAA", "BBB010101BBB", "Uno", "Dos", "2026-03-15", "2026-03-15", "1000", "160", "1160", "I", "Proveedores", "MXN"})})
        ConfigureImports(folder)

        OptionTests.RunClean("GAV2", Function(f)
                                         If f.GetType().Name <> "xGDC110113" Then Return False
                                         f.BeginInvoke(New Action(Sub()
                                                                      ' Today's date at midnight, so a file written
                                                                      ' moments earlier is after the start.
                                                                      Field(Of DevExpress.XtraEditors.DateEdit)(f, "FiniTextEdit").EditValue = Date.Today
                                                                      Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                      f.Close()
                                                                  End Sub))
                                         Return True
                                     End Function)
        Assert.True(New CLS_gMaestraBAL().ExistComprobante(a))
    End Sub

    <Fact>
    Public Sub GKC_WithoutAFileChosen_ReportsIt()
        Dim run = RunOption("GKC", Function(f)
                                       ' Every screen that is not a message box gets Cancel, so no
                                       ' file is chosen.
                                       If Not DialogWatcher.IsMessageBox(f) Then f.DialogResult = DialogResult.Cancel
                                       Return False
                                   End Function)
        ' The no-file notice must appear, and the success notice must not.
        Assert.True(run.Saw("ImportarArchivoCSV: No se seleccionó archivo"), String.Join(" || ", run.Seen))
        Assert.False(run.Saw("Proceso Finalizado Correctamente"))
    End Sub

    ''' <summary>Runs GIWU: once the list has loaded (on activation) it selects configuration Id and clicks Modificar; on the edit screen, OnEdit prepares and returns the clicks that follow, then the screen closes.</summary>
    Private Shared Function ModifyVirtualBook(ByVal Id As Integer, ByVal OnEdit As Func(Of Form, Action)) As DialogWatcher
        Return OptionTests.RunClean("GIWU", Function(f)
                                                 ' By default the screen is ready at once; click is
                                                 ' set for each screen.
                                                 Dim ready As Func(Of Boolean) = Function() True, click As Action
                                                 Select Case f.GetType().Name
                                                     Case "ImportVirtualBookConfigForm"
                                                         Dim list = Field(Of ListView)(f, "lsvVirtualBooks")
                                                         ' The list screen is ready once its events are
                                                         ' enabled and the list has items.
                                                         ready = Function() Field(Of Boolean)(f, "bEnableEvents") AndAlso list.Items.Count > 0
                                                         click = Sub()
                                                                     ' Each item's second column holds the
                                                                     ' configuration's Id, and Single requires exactly
                                                                     ' one match.
                                                                     list.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = Id.ToString()).Selected = True
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "BarButtonItemModificar").PerformClick()
                                                                 End Sub
                                                     Case "ImportConfigEditForm"
                                                         ' OnEdit runs at once on the edit screen; the action
                                                         ' it returns waits for the timer.
                                                         click = OnEdit(f)
                                                     Case Else
                                                         Return False
                                                 End Select
                                                 ' The Windows Forms timer ticks every 100 ms on the
                                                 ' UI thread until the screen is ready.
                                                 Dim wait As New Timer With {.Interval = 100, .Enabled = True}
                                                 AddHandler wait.Tick, Sub()
                                                                           If Not ready() Then Return
                                                                           ' The timer is disposed before the click, so the
                                                                           ' click and the close happen once.
                                                                           wait.Dispose()
                                                                           click()
                                                                           f.Close()
                                                                       End Sub
                                                 Return True
                                             End Function)
    End Function

    <Fact>
    Public Sub GIWU_Modificar_AMappingRemoved_SavesTheOthers()
        ConfigureImports()
        Dim bal As New CLS_gConf_ImportVirtualBAL
        Dim conf As New CLS_gConf_ImportVirtualInfo With {.Destination_Book = "gMaestra", .Origin_Book = "EVIRTUALCOMPROBANTES", .Procedure_Name = "Externa " & Date.Now.Ticks}
        For Each name In {"UUID", "FechaTimbrado", "FechaFacturacion", "Total"}
            conf.Detalle.Add(New CLS_gConf_ImportVirtualDETInfo With {.Origin_Field = name, .Destination_Field = name})
        Next
        ' Save returns the new Id, which is used to find the configuration in the list.
        Dim id = bal.Save(conf)
        ' Once the list has loaded (on activation), it selects the configuration and modifies it; the edit screen checks the Total row, removes it and saves.
        Dim run = ModifyVirtualBook(id, Function(f)
                                            Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "GridViewFields")
                                            ' The code finds the one row whose Destination_Field
                                            ' is Total and selects it, for Remover to take out.
                                            view.SelectRow(Enumerable.Range(0, view.DataRowCount).Single(Function(h) view.GetRowCellValue(h, "Destination_Field").ToString() = "Total"))
                                            Return Sub()
                                                       Field(Of DevExpress.XtraEditors.SimpleButton)(f, "SimpleButtonRemover").PerformClick()
                                                       Field(Of DevExpress.XtraBars.BarButtonItem)(f, "BarButtonItemGuardar").PerformClick()
                                                   End Sub
                                        End Function)
        Assert.True(run.Saw("Datos Guardados."), String.Join(" || ", run.Seen))
        ' The remaining three mappings must be there, in their saved order.
        Assert.Equal({"UUID", "FechaTimbrado", "FechaFacturacion"}, bal.GetEntityObject(id).Detalle.Select(Function(d) d.Destination_Field).ToArray())
    End Sub

    ''' <summary>Saved again under a new name, a configuration keeps that name and a gMaestra field fed from two origin fields keeps both.</summary>
    <Fact>
    Public Sub GIWU_Modificar_SavesTheNewName_AndAFieldFedFromTwoOrigins()
        ConfigureImports()
        Dim bal As New CLS_gConf_ImportVirtualBAL
        Dim conf As New CLS_gConf_ImportVirtualInfo With {.Destination_Book = "gMaestra", .Origin_Book = "EVIRTUALCOMPROBANTES", .Procedure_Name = "Externa " & Date.Now.Ticks}
        ' Each pair reads "destination origin", so Total is fed from both Total and Subtotal.
        For Each pair In {"UUID UUID", "FechaTimbrado FechaTimbrado", "FechaFacturacion FechaFacturacion", "Total Total", "Total Subtotal"}
            conf.Detalle.Add(New CLS_gConf_ImportVirtualDETInfo With {.Destination_Field = pair.Split(" "c)(0), .Origin_Field = pair.Split(" "c)(1)})
        Next
        ' The new name is the old one plus " bis".
        Dim id = bal.Save(conf), renamed = conf.Procedure_Name & " bis"
        Dim run = ModifyVirtualBook(id, Function(f) Sub()
                                                         Field(Of DevExpress.XtraEditors.TextEdit)(f, "TextEditNombre").EditValue = renamed
                                                         Field(Of DevExpress.XtraBars.BarButtonItem)(f, "BarButtonItemGuardar").PerformClick()
                                                     End Sub)
        Assert.True(run.Saw("Datos Guardados."), String.Join(" || ", run.Seen))
        Dim saved = bal.GetEntityObject(id)
        Assert.Equal(renamed, saved.Procedure_Name)
        ' The Total rows' origins are sorted, and both must survive the resave.
        Assert.Equal({"Subtotal", "Total"}, saved.Detalle.Where(Function(d) d.Destination_Field = "Total").Select(Function(d) d.Origin_Field).OrderBy(Function(o) o).ToArray())
    End Sub

    ''' <summary>A voucher of another company through GBD's "Importar xml" is refused and the log (gBitacora) keeps an entry for its file.</summary>
    <Fact>
    Public Sub GBD_ImportXml_AVoucherOfAnotherCompany_IsRefusedAndLogged()
        Dim uuid = Guid.NewGuid().ToString().ToUpper
        Dim file = WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Ajenos" & Date.Now.Ticks), uuid)
        ' Swapping BBB010101BBB for CCC010101CCC makes the voucher another company's.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("BBB010101BBB", "CCC010101CCC"))
        ConfigureImports(IO.Path.GetDirectoryName(file))
        Dim grid As DataTable = Nothing
        OptionTests.RunClean("GBD", Function(f)
                                        Select Case f.GetType().Name
                                            Case "BulkXmlImportForm"
                                                f.BeginInvoke(New Action(Sub()
                                                                             Field(Of DevExpress.XtraBars.BarButtonItem)(f, "ImportXMLBarButtonItem").PerformClick()
                                                                             ' The grid is taken right after the click, in the
                                                                             ' same posted action.
                                                                             grid = Field(Of DevExpress.XtraGrid.GridControl)(f, "ValidatedFilesGridControl").DataSource
                                                                             f.Close()
                                                                         End Sub))
                                            Case "DialogForm"
                                                ' The dialog's focused control gets the file path,
                                                ' then its accept button is clicked.
                                                f.ActiveControl.Text = file
                                                f.AcceptButton.PerformClick()
                                            Case Else
                                                Return False
                                        End Select
                                        ' The callback answers True for both screens it drives.
                                        Return True
                                    End Function)
        ' The only row must not read "Importado ok".
        Assert.NotEqual("Importado ok", grid.Rows(0)("ResultMessage").ToString())
        Assert.False(New CLS_gMaestraBAL().ExistComprobante(uuid))
        ' gBitacora is searched by file name, not by full path.
        Dim log = New CLS_BookDataset("gBitacora", "FileName = '" & IO.Path.GetFileName(file) & "'").HeaderTable.Rows.Cast(Of DataRow)
        Assert.NotEmpty(log)
        Assert.All(log, Sub(r) Assert.False(String.IsNullOrWhiteSpace(r("Message").ToString())))
    End Sub

    ''' <summary>
    ''' A voucher of another company in GBD's folder is listed with its error and logged, and the vouchers after it are imported;
    ''' a copy of one of them in the same folder is refused as already there.
    ''' </summary>
    <Fact>
    Public Sub GBD_BulkImport_AVoucherOfAnotherCompany_IsLogged_AndTheOthersImported()
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "BulkAjenos" & Date.Now.Ticks)
        Dim foreign = Guid.NewGuid().ToString().ToUpper, good = Guid.NewGuid().ToString().ToUpper
        Dim file = WriteCfdi(folder, foreign, "21")
        ' Swapping the company's RFC for CCC010101CCC makes this voucher another company's.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("BBB010101BBB", "CCC010101CCC"))
        ' copia.xml is a copy of the good voucher's file, so its UUID arrives twice.
        IO.File.Copy(WriteCfdi(folder, good, "22"), IO.Path.Combine(folder, "copia.xml"))
        ConfigureImports(folder)
        Dim grid As DataTable = Nothing
        OptionTests.RunClean("GBD", Function(f)
                                        If f.GetType().Name <> "BulkXmlImportForm" Then Return False
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SearchBarButtonItem").PerformClick()
                                                                     grid = Field(Of DevExpress.XtraGrid.GridControl)(f, "ValidatedFilesGridControl").DataSource
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        Assert.True(New CLS_gMaestraBAL().ExistComprobante(good))
        Assert.NotEqual("Importado ok", grid.Select("FileName = '" & foreign & ".xml'").Single()("ResultMessage").ToString())
        Assert.NotEmpty(New CLS_BookDataset("gBitacora", "FileName = '" & foreign & ".xml'").HeaderTable.Rows)
        ' There must be a single gMaestra row for the good voucher, despite the copy.
        Assert.Single(New CLS_BookDataset("gMaestra", "uuid = '" & good & "'").HeaderTable.Rows)
        ' Exactly one grid row reads "Importado ok", so the copy is refused.
        Assert.Single(grid.Select("ResultMessage = 'Importado ok'"))
    End Sub

End Class
