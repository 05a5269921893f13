Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports Xunit

''' <summary>Payments, payroll pay dates, overwriting and CFDI 4.0 through the program's imports (GAB's engine, GIM's reader, GJZ's bulk import).</summary>
Public Class VoucherImportTests

    ''' <summary>
    ''' The receiving company's RFC, the one the shared setup stores in dbENC1. Vouchers are placed
    ''' as issued or received by comparing against it.
    ''' </summary>
    Private Const Company As String = "BBB010101BBB"

    ''' <summary>
    ''' Runs before each test, because xUnit makes a new instance for every fact and theory case.
    ''' </summary>
    Public Sub New()
        UseStandIn()
        LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.Login = "demo"}
        Call New CLS_GeneralConfigBAL().Save(New CLS_GeneralConfigInfo With {.TipoFecha = "Fecha de Timbrado"})
        LoadFieldEquivalences()
    End Sub

    ''' <summary>A stamped CFDI of the version and type given, Body being its nodes between Receptor and Complemento, Complement inside Complemento.</summary>
    Private Shared Function Write(ByVal Version As String, ByVal Tipo As String, ByVal Emisor As String, ByVal Receptor As String, ByVal Uuid As String,
                                  ByVal Total As String, ByVal Body As String, Optional ByVal Complement As String = "") As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Uuid & ".xml")
        ' The namespace takes the first character of Version, so "3.3" gives cfd/3 and "4.0" gives
        ' cfd/4. SubTotal and Total both take Total. The pago10 and nomina12 prefixes are always
        ' declared, so Body and Complement may use them.
        IO.File.WriteAllText(path,
            "<?xml version=""1.0"" encoding=""utf-8""?><cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/" & Version.Substring(0, 1) & """ " &
            "xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" xmlns:pago10=""http://www.sat.gob.mx/Pagos"" xmlns:nomina12=""http://www.sat.gob.mx/nomina12"" " &
            "Version=""" & Version & """ Serie=""S"" Folio=""1"" Fecha=""2026-03-15T10:00:00"" SubTotal=""" & Total & """ Moneda=""MXN"" Total=""" & Total & """ " &
            "TipoDeComprobante=""" & Tipo & """ FormaPago=""03"" MetodoPago=""PUE"" LugarExpedicion=""64000"">" &
            "<cfdi:Emisor Rfc=""" & Emisor & """ Nombre=""Emisor"" RegimenFiscal=""601""/><cfdi:Receptor Rfc=""" & Receptor & """ Nombre=""Receptor"" UsoCFDI=""G03""/>" &
            Body & "<cfdi:Complemento>" & Complement & "<tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Uuid & """ FechaTimbrado=""2026-03-15T10:05:00""/>" &
            "</cfdi:Complemento></cfdi:Comprobante>")
        Return path
    End Function

    ''' <summary>
    ''' One concept of 2 × 500 = 1000, plus 16% VAT of 160, for the 1160 Total the tests pass.
    ''' </summary>
    Private Const Concepto As String = "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" Cantidad=""2"" ClaveUnidad=""H87"" Descripcion=""Pieza"" ValorUnitario=""500"" Importe=""1000"" ObjetoImp=""02""/></cfdi:Conceptos>" &
        "<cfdi:Impuestos TotalImpuestosTrasladados=""160""><cfdi:Traslados><cfdi:Traslado Base=""1000"" Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""160""/></cfdi:Traslados></cfdi:Impuestos>"

    ''' <summary>
    ''' A type P voucher totalling 0 that carries one payment of Monto. The payment settles one
    ''' related document in a single installment, from a balance of Monto down to 0. The related
    ''' document's ID is a fresh GUID, so it matches no stored voucher.
    ''' </summary>
    Private Shared Function Payment(ByVal Emisor As String, ByVal Receptor As String, ByVal Uuid As String, ByVal Monto As String) As String
        Return Write("3.3", "P", Emisor, Receptor, Uuid, "0",
                     "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""84111506"" Cantidad=""1"" ClaveUnidad=""ACT"" Descripcion=""Pago"" ValorUnitario=""0"" Importe=""0""/></cfdi:Conceptos>",
                     "<pago10:Pagos Version=""1.0""><pago10:Pago FechaPago=""2026-03-20T09:00:00"" FormaDePagoP=""03"" MonedaP=""MXN"" Monto=""" & Monto & """>" &
                     "<pago10:DoctoRelacionado IdDocumento=""" & Guid.NewGuid().ToString() & """ MonedaDR=""MXN"" MetodoDePagoDR=""PPD"" NumParcialidad=""1"" ImpSaldoAnt=""" & Monto & """ ImpPagado=""" & Monto & """ ImpSaldoInsoluto=""0""/>" &
                     "</pago10:Pago></pago10:Pagos>")
    End Function

    Private Shared Function Table(ByVal Book As String, Optional ByVal Detail As Boolean = False) As String
        ' Returns the header table of the book, or its detail table when Detail is True.
        Return If(Detail, New CLS_MAESTRA().GetDetailTableName(Book), New CLS_MAESTRA().GetHeaderTableName(Book))
    End Function

    Private Shared Function Query(ByVal Sql As String, ByVal Uuid As String) As DataTable
        ' Replaces the {gMaestra} placeholder with the real header table name and always binds @u
        ' to Uuid.
        Return SqlHelper.ExecuteDatatable(Sql.Replace("{gMaestra}", Table("gMaestra")), LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, New SqlClient.SqlParameter("@u", Uuid))
    End Function

    ''' <summary>Through GAB's import (ImportCore's loader) and through the reader of GBD, GIM and GJZ (GJZ's bulk import, as GJZ makes it).</summary>
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Payments_ListUnderWhoIssuedThem_WithTheirAmounts(ByVal ByTheScreensReader As Boolean)
        ' One payment the company issues to a client and one a supplier issues to the company,
        ' each with its own UUID.
        Dim fromClient = Guid.NewGuid().ToString().ToUpper, toSupplier = Guid.NewGuid().ToString().ToUpper
        Dim files = New List(Of String) From {Payment(Company, "CCC010101CCC", fromClient, "1160.00"), Payment("AAA010101AAA", Company, toSupplier, "580.00")}
        If ByTheScreensReader Then
            ' This path hands each file to the bulk reader with the value "0" and no status
            ' target.
            Call New CLS_IoXMLBAL().ImportarXMLBULKAndStatus(Nothing, files.ToDictionary(Function(f) New IO.FileInfo(f), Function(f) "0"), False, False)
        Else
            Assert.Equal("", New Importacion.CLS_ImportarCFDIv2().StartImport(False, files))
        End If
        Dim pagos As New Complementos.CLS_RecepcionPagosBAL
        ' Lists the Monto of payment rows that pass the Filter of the subset for Origen and belong
        ' to the voucher with the given UUID. The doubled braces survive String.Format as
        ' {gMaestra}, which Query then replaces.
        Dim listed = Function(Origen As String, Uuid As String) Query(String.Format("SELECT Monto FROM {0} WHERE ({1}) AND OperacionId IN (SELECT NUM_DOC FROM {{gMaestra}} WHERE uuid = @u)",
                                                                                   Table("ComplementosPagosPago"), pagos.GetOrCreateSubsetGenericPagosProveedoresClientes(0, Origen).Filter), Uuid).Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray()
        ' GBB (Clientes) lists what the company's clients paid it, GBA (Proveedores) what it paid its suppliers.
        Assert.Equal({1160D}, listed("Clientes", fromClient))
        ' Each payment appears under one origin only, so the same UUID lists nothing under the
        ' other.
        Assert.Empty(listed("Proveedores", fromClient))
        Assert.Equal({580D}, listed("Proveedores", toSupplier))
        Assert.Empty(listed("Clientes", toSupplier))
        ' The supplier payment's single related document is stored, linked through the payment
        ' row's NUM_DOC to the voucher.
        Assert.Equal(1, Query(String.Format("SELECT d.NUM_DOC FROM {0} d INNER JOIN {1} p ON p.NUM_DOC = d.OperacionId WHERE p.OperacionId IN (SELECT NUM_DOC FROM {{gMaestra}} WHERE uuid = @u)",
                                            Table("ComplementosPagosDoctoRelacionado"), Table("ComplementosPagosPago")), toSupplier).Rows.Count)
    End Sub

    <Fact>
    Public Sub PayrollReceipt_KeepsItsPayDate()
        Dim u = Guid.NewGuid().ToString().ToUpper
        ' The complement's pay date falls in an earlier month than the voucher's Fecha and its
        ' stamping date.
        Dim receipt = Write("3.3", "N", Company, "CCC010101CCC", u, "9000.00",
                            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""84111505"" Cantidad=""1"" ClaveUnidad=""ACT"" Descripcion=""Pago de nómina"" ValorUnitario=""9000"" Importe=""9000""/></cfdi:Conceptos>",
                            "<nomina12:Nomina Version=""1.2"" TipoNomina=""O"" FechaPago=""2026-02-27"" FechaInicialPago=""2026-02-16"" FechaFinalPago=""2026-02-28"" NumDiasPagados=""15"" TotalPercepciones=""9000"">" &
                            "<nomina12:Receptor Curp=""XEXX010101HNEXXXA4"" NumEmpleado=""7"" PeriodicidadPago=""04""/></nomina12:Nomina>")
        Assert.Equal("", New Importacion.CLS_ImportarCFDIv2().StartImport(False, New List(Of String) From {receipt}))
        ' Because those dates differ, a match proves FechaPago was taken from the Nomina
        ' complement.
        Assert.Equal(New Date(2026, 2, 27), CDate(Query("SELECT FechaPago FROM {gMaestra} WHERE uuid = @u", u).Rows(0)(0)).Date)
    End Sub

    <Fact>
    Public Sub Overwrite_ReplacesTheVoucherInEveryTable()
        Dim u = Guid.NewGuid().ToString().ToUpper
        Dim file = Write("3.3", "I", "AAA010101AAA", Company, u, "1160.00", Concepto)
        Assert.Equal("", New Importacion.CLS_ImportarCFDIv2().StartImport(False, New List(Of String) From {file}))
        ' The same file imported again with overwrite on.
        Assert.Equal("", New Importacion.CLS_ImportarCFDIv2().StartImport(True, New List(Of String) From {file}))
        ' A subquery reused below to reach the gMaestra document by its UUID.
        Dim maestra = "(SELECT NUM_DOC FROM {gMaestra} WHERE uuid = @u)"
        ' After the overwrite, each table holds exactly one row for the voucher: the gMaestra
        ' header, the gComprobante header, its one concept line and its one transferred tax.
        Assert.Equal(1, Query("SELECT NUM_DOC FROM {gMaestra} WHERE uuid = @u", u).Rows.Count)
        Assert.Equal(1, Query(String.Format("SELECT NUM_DOC FROM {0} WHERE UUID = @u", Table("gComprobante")), u).Rows.Count)
        Assert.Equal(1, Query(String.Format("SELECT NUM_DOC FROM {0} WHERE NUM_DOC IN (SELECT NUM_DOC FROM {1} WHERE UUID = @u)", Table("gComprobante", True), Table("gComprobante")), u).Rows.Count)
        Assert.Equal(1, Query(String.Format("SELECT NUM_DOC FROM {0} WHERE OperacionId IN {1}", Table("gTraslados"), maestra), u).Rows.Count)
    End Sub

    <Fact>
    Public Sub Cfdi40_IsRefusedByTheScreensReader_WithItsReason()
        Dim t As New DataTable
        ' GetXmlFileInfo fills a row of this table, so it needs these columns.
        For Each c In {"uuid", "Version", "IsValid", "ResultMessage"}
            t.Columns.Add(c)
        Next
        Dim row = New CLS_IoXMLBAL().GetXmlFileInfo("Fecha de Timbrado", Write("4.0", "I", "AAA010101AAA", Company, Guid.NewGuid().ToString().ToUpper, "1160.00", Concepto), "", t, Nothing)
        ' "0" in IsValid marks the file as refused, and ResultMessage gives the reason.
        Assert.Equal("0", row("IsValid").ToString())
        Assert.Equal("Versión de CFDI no soportada: 4.0.", row("ResultMessage"))
    End Sub

    <Fact>
    Public Sub Cfdi40_IsImportedWhole_ByTheBulkImport()
        Dim u = Guid.NewGuid().ToString().ToUpper
        ' The bulk import is given the company's RFC directly through FacturakInfo.
        Dim bulk As New CLS_IoXMLBAL With {.FacturakInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = Company}}
        bulk.ImportarXMLBULKAndStatus(Nothing, New Dictionary(Of IO.FileInfo, String) From {
            {New IO.FileInfo(Write("4.0", "I", "AAA010101AAA", Company, u, "1160.00", Concepto)), "0"}}, False, False)
        ' An empty ListXMLError means the bulk import reported no file as failed.
        Assert.Empty(bulk.ListXMLError)
        Assert.Equal("4.0", Query("SELECT Version FROM {gMaestra} WHERE uuid = @u", u).Rows(0)(0).ToString())
        ' The single concept line carries Importe 1000, the 2 × 500 from Concepto.
        Dim lines = Query(String.Format("SELECT Cantidad, Importe FROM {0} WHERE NUM_DOC IN (SELECT NUM_DOC FROM {1} WHERE UUID = @u)", Table("gComprobante", True), Table("gComprobante")), u)
        Assert.Equal(1, lines.Rows.Count)
        Assert.Equal(1000D, CDec(lines.Rows(0)("Importe")))
        ' The one VAT transfer of 160 is stored as one gTraslados row, linked to the gMaestra
        ' document.
        Assert.Equal(1, Query(String.Format("SELECT NUM_DOC FROM {0} WHERE OperacionId IN (SELECT NUM_DOC FROM {{gMaestra}} WHERE uuid = @u)", Table("gTraslados")), u).Rows.Count)
    End Sub

End Class
