Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

' The tests share LORVAVEX.PROCNASA.GLOBAL and Zalrevik's books, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport

    Private Verified As Boolean

    ''' <summary>
    ''' Points GLOBAL.CONFIG at the system database (ZalrevikSys) of the SQL Server stand-in the test run started
    ''' (env var ZALREVIK_TEST_SQL), and runs the table verification (option GAA) once, so Zalrevik's books exist.
    ''' </summary>
    Public Function UseStandIn() As String
        Dim cs As String = Environment.GetEnvironmentVariable("ZALREVIK_TEST_SQL")
        If String.IsNullOrWhiteSpace(cs) Then
            Assert.Fail("ZALREVIK_TEST_SQL is not set: start the SQL Server stand-in loaded with database/*.sql and set ZALREVIK_TEST_SQL to its connection string.")
        End If
        Dim sys = New SqlConnectionStringBuilder(cs) With {.InitialCatalog = "ZalrevikSys"}.ConnectionString
        LORVAVEX.PROCNASA.GLOBAL.CONFIG = New LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99 With {.SystemConnectionString = sys,
            .EstuderConnectionString = New SqlConnectionStringBuilder(cs) With {.InitialCatalog = "Estuder"}.ConnectionString}
        If Not Verified Then
            Call New CLS_Zalrevik().ExecuteAssemblyBookStructure()
            ' The company (option GAC): the receiver of the vouchers the tests write, whose RFC the imports read.
            LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery("IF NOT EXISTS (SELECT 1 FROM dbENC1) INSERT INTO dbENC1 (NUM_DOC, Rfc, RazonSocial) VALUES (1, 'BBB010101BBB', 'Empresa Receptora')", sys)
            Verified = True
        End If
        Return sys
    End Function

    ''' <summary>The field equivalences the import writes through, as option GKC loads them from the CSV that ships with 004.</summary>
    Public Sub LoadFieldEquivalences()
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.File.Exists(IO.Path.Combine(dir.FullName, "Zalrevik.sln"))
            dir = dir.Parent
        End While
        Call New Importacion.CLS_FieldsImport_BAL(IO.Path.Combine(dir.FullName, "LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion", "src", "gFieldsImport.csv")) With {
            .ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString}.ImportarCSV()
    End Sub

    ''' <summary>A CFDI 3.3 written to a temporary file: an invoice of 1,000 + 160 VAT, with an addenda.</summary>
    Public Function WriteCfdi(ByVal Uuid As String) As String
        Dim xml As String =
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" " &
            "Version=""3.3"" Serie=""A"" Folio=""101"" Fecha=""2026-03-15T10:00:00"" SubTotal=""1000.00"" Moneda=""MXN"" Total=""1160.00"" " &
            "TipoDeComprobante=""I"" MetodoPago=""PUE"" FormaPago=""03"" LugarExpedicion=""64000"">" &
            "<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor Uno"" RegimenFiscal=""601""/>" &
            "<cfdi:Receptor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora"" UsoCFDI=""G03""/>" &
            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" Cantidad=""2"" ClaveUnidad=""H87"" Descripcion=""Pieza"" ValorUnitario=""500"" Importe=""1000""/></cfdi:Conceptos>" &
            "<cfdi:Impuestos TotalImpuestosTrasladados=""160""><cfdi:Traslados><cfdi:Traslado Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""160""/></cfdi:Traslados></cfdi:Impuestos>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Uuid & """ FechaTimbrado=""2026-03-15T10:05:00""/></cfdi:Complemento>" &
            "<cfdi:Addenda><Pedido NumOrden=""OC-7""/></cfdi:Addenda>" &
            "</cfdi:Comprobante>"
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Uuid & ".xml")
        IO.File.WriteAllText(path, xml)
        Return path
    End Function

End Module
