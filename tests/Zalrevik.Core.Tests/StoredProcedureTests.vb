Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports Xunit

''' <summary>What the database's T-SQL does for the program: the books' merge (SP_BulkInsertToTables) after an XML import, and
''' the dates written as 'yyyyMMdd' in the outside-table search, and the dates of option IMPORTTH's view search.</summary>
Public Class StoredProcedureTests

    ''' <summary>A CFDI 4.0 received from the supplier, of one product.</summary>
    Private Shared Function WriteCfdi40(ByVal Uuid As String, ByVal Rfc As String, ByVal Name As String, ByVal Product As String) As String
        ' The file is named after the UUID, so each voucher gets its own file.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Uuid & ".xml")
        IO.File.WriteAllText(path,
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""4.0"" Serie=""B"" Folio=""1"" " &
            "Fecha=""2026-04-10T10:00:00"" SubTotal=""100.00"" Moneda=""MXN"" Total=""116.00"" TipoDeComprobante=""I"" Exportacion=""01"" MetodoPago=""PUE"" FormaPago=""03"" LugarExpedicion=""64000"">" &
            "<cfdi:Emisor Rfc=""" & Rfc & """ Nombre=""" & Name & """ RegimenFiscal=""601""/>" &
            "<cfdi:Receptor Rfc=""BBB010101BBB"" Nombre=""EMPRESA"" DomicilioFiscalReceptor=""64000"" RegimenFiscalReceptor=""601"" UsoCFDI=""G03""/>" &
            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" NoIdentificacion=""" & Product & """ Cantidad=""1"" ClaveUnidad=""H87"" Unidad=""Pieza"" Descripcion=""Tornillo"" ValorUnitario=""100"" Importe=""100"" ObjetoImp=""02""/></cfdi:Conceptos>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Uuid & """ FechaTimbrado=""2026-04-10T10:05:00""/></cfdi:Complemento>" &
            "</cfdi:Comprobante>")
        Return path
    End Function

    ''' <summary>
    ''' Returns one column, as strings, from the header table of book Name for the rows where column
    ''' Where equals Value. The column and table names go into the SQL text, while the value is
    ''' bound as a parameter.
    ''' </summary>
    Private Shared Function Book(ByVal Name As String, ByVal Column As String, ByVal Where As String, ByVal Value As String) As String()
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0} FROM {1} WHERE {2} = @v", Column, New CLS_MAESTRA().GetHeaderTableName(Name), Where),
                                          LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, New SqlClient.SqlParameter("@v", Value)).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
    End Function

    <Fact>
    Public Sub XmlImport_MergesTheSupplierAndItsProductIntoTheirBooks_OnceAKey_NewValuesOnlyOnOverwrite()
        ' This test sets itself up without a class constructor, because it needs a configuration
        ' the other tests don't. AutoImportSupplier and AutoImportSupplierProducts make the import
        ' write the issuer and its product into their books.
        UseStandIn()
        LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.Login = "demo", .Iniciales = "DEM"}
        Call New CLS_GeneralConfigBAL().Save(New CLS_GeneralConfigInfo With {.TipoFecha = "Fecha de Timbrado", .AutoImportSupplier = True, .AutoImportSupplierProducts = True})
        LoadFieldEquivalences()
        ' "P" plus 11 digits taken from the clock's ticks gives a 12-character RFC that no earlier
        ' run used, so the supplier books start empty for this key.
        Dim rfc = "P" & Date.Now.Ticks.ToString().Substring(7, 11)
        ' Each call writes a voucher with a fresh UUID but the same RFC and product code, so only
        ' the supplier and product keys repeat. The Boolean is StartImport's overwrite flag.
        Dim import = Function(overwrite As Boolean, name As String) New Importacion.CLS_ImportarCFDIv2().StartImport(overwrite, New List(Of String) From {
            WriteCfdi40(Guid.NewGuid().ToString().ToUpper, rfc, name, "T-" & rfc)})

        Assert.Equal("", import(False, "PROVEEDOR UNO"))
        Assert.Equal("", import(False, "PROVEEDOR OTRO NOMBRE"))
        ' The supplier book still holds one row with the first name, because the second import ran
        ' without overwrite and left the existing key untouched.
        Assert.Equal({"PROVEEDOR UNO"}, Book("eSupplier", "RazonSocial", "RFC", rfc))
        ' The product is keyed by the supplier's RFC, and two imports still leave a single row for
        ' it.
        Assert.Equal({"Tornillo"}, Book("eProductSupplier", "Descripcion", "RFCProveedor", rfc))
        ' With overwrite on, the same key takes the new name, still in one row.
        Assert.Equal("", import(True, "PROVEEDOR NUEVO"))
        Assert.Equal({"PROVEEDOR NUEVO"}, Book("eSupplier", "RazonSocial", "RFC", rfc))
        ' The record took a document number from the book's folio, which moved past it.
        Assert.True(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook("eSupplier").ActualFolio > CInt(Book("eSupplier", "NUM_DOC", "RFC", rfc).Single()))
    End Sub

    <Fact>
    Public Sub OutsideTableSearch_FindsTheMonthsRows_ByItsYyyyMMddDates()
        Dim cs = UseStandIn()
        ' Ticks make the table name unique, so leftovers from earlier runs can't change the count.
        Dim table = "Externa" & Date.Now.Ticks
        SqlHelper.ExecuteNonQuery(String.Format("CREATE TABLE {0} (Fecha datetime, UUID nvarchar(40))", table), cs)
        For Each d In {"2024-06-30T23:59:00", "2024-07-01T00:00:00", "2024-07-31T18:00:00", "2024-08-01T00:00:00"}
            ' Parsing with the invariant culture reads the ISO strings the same way on every
            ' machine.
            SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} (Fecha, UUID) VALUES (@f, @u)", table), cs, New SqlClient.SqlParameter("@f", Date.Parse(d, Globalization.CultureInfo.InvariantCulture)), New SqlClient.SqlParameter("@u", d))
        Next
        ' The four rows straddle the range: the minute before it, its first midnight, the evening
        ' of its last day, and the following month's first midnight. A count of 2 means the start
        ' bound is inclusive and the end bound stops before the next month. That only works if the
        ' 'yyyyMMdd' filter from GetFilterByDateRange is compared correctly by the database.
        Assert.Equal(2, New CLS_InterfazSql_DAL().GetTotalCFDI(table, CLS_InterfazSql_BAL.GetFilterByDateRange("Fecha", #7/1/2024#, #7/31/2024#), cs))
    End Sub

    <Fact>
    Public Sub ImportTHViewSearch_FindsTheRowsOfTheWholeLastDay()
        Dim cs = UseStandIn()
        ' A plain table with the view's columns and a name made unique by ticks is what the search
        ' reads.
        Dim view = "VW_TH" & Date.Now.Ticks
        SqlHelper.ExecuteNonQuery(String.Format("CREATE TABLE {0} (ORIGEN nvarchar(20), RFC_EMISOR nvarchar(13), RFC_RECEPTOR nvarchar(13), FECHA_TIMBRADO datetime)", view), cs)
        For Each d In {"2024-06-30T23:59:00", "2024-07-01T00:00:00", "2024-07-31T18:00:00", "2024-08-01T00:00:00"}
            ' Every row has the same receiver RFC that the search asks for, so only the dates
            ' decide which rows match.
            SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} VALUES ('Proveedor', 'AAA010101AAA', 'BBB010101BBB', @f)", view), cs, New SqlClient.SqlParameter("@f", Date.Parse(d, Globalization.CultureInfo.InvariantCulture)))
        Next
        ' The view's database reached as option IMPORTTH reaches it, through an Oracle connect descriptor.
        Dim sql As New SqlClient.SqlConnectionStringBuilder(cs), server = sql.DataSource.Split(","c)
        ' Host and port come from splitting the SQL data source on a comma, so the connection
        ' string must carry "host,port", or server(1) is out of range. The database name becomes
        ' SERVICE_NAME, and the SQL login is reused.
        Dim dal As New CLS_ImportTHFromView_DAL With {.ConnectionString = String.Format("Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL=TCP)(HOST={0})(PORT={1}))(CONNECT_DATA=(SERVICE_NAME={2})));User Id={3};Password={4}", server(0), server(1), sql.InitialCatalog, sql.UserID, sql.Password)}
        ' Two rows are expected. The evening row of the last day counts, so the upper bound covers
        ' the whole day, while the next month's midnight row does not.
        Assert.Equal(2, dal.GetEntityObjectsByFechas(view, "FECHA_TIMBRADO", "BBB010101BBB", #7/1/2024#, #7/31/2024#).Rows.Count)
    End Sub

End Class
