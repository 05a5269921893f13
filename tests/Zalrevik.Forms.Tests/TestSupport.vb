Imports System.Data.SqlClient
Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports LORVAVEX.PROCNASA
Imports Xunit

' The tests share LORVAVEX.PROCNASA.GLOBAL and open modal screens on one thread, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport

    Private ReadOnly Prepared As New HashSet(Of String)
    Private ReadOnly Verified As New HashSet(Of String)

    ''' <summary>
    ''' Starts the program as My.Application's Startup does, against the SQL Server stand-in (env var ZALREVIK_TEST_SQL):
    ''' writes a lorvavex.sys whose system database is Catalog (the ZalrevikSys sections of database/*.sql are
    ''' loaded into it the first time), reads it through CLS_Config99 from the working folder, and signs in the demo user.
    ''' With Verify the table verification (option GAA's work) has run on that database, so Zalrevik's books exist.
    ''' </summary>
    Public Sub StartProgram(ByVal Catalog As String, Optional ByVal Verify As Boolean = True)
        Dim cs As String = Environment.GetEnvironmentVariable("ZALREVIK_TEST_SQL")
        If String.IsNullOrWhiteSpace(cs) Then
            Assert.Fail("ZALREVIK_TEST_SQL is not set: start the SQL Server stand-in loaded with database/*.sql and set ZALREVIK_TEST_SQL to its connection string (tools/build-and-test.sh does both).")
        End If
        Dim sys As String = Db(cs, Catalog)
        If Prepared.Add(Catalog) Then LoadSystemTables(sys)

        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "zalrevik-forms-tests", Catalog)
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllLines(IO.Path.Combine(dir, "lorvavex.sys"), {
            "SystemConnectionString=" & sys, "EstuderConnectionString=" & Db(cs, "Estuder"),
            "PassConnectionString=" & Db(cs, "Pass"), "DbMinetraConnectionString=" & Db(cs, "Minetra"),
            "DbSystem=" & Catalog, "ProjectName=Forms tests", "ProjectCode=1", "LicenseSerial="})
        Environment.CurrentDirectory = dir
        gSystemConfig = New CLS_ConfiguracionInfo With {
            .ModuleName = "Zalrevik", .ApplicationDirectory = AppDomain.CurrentDomain.BaseDirectory,
            .TempDirectory = IO.Path.Combine(dir, "ZalrevikTMP") & IO.Path.DirectorySeparatorChar}
        [GLOBAL].SateliteProductName = "Zalrevik"
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex", Environment.CurrentDirectory)
        With [GLOBAL].CONFIG
            .Read()
            .CONN_STRING_PASS = .PassConnectionString
            .CONN_STRING_BOOK = .SystemConnectionString
            .CONN_STRING_SIST = .EstuderConnectionString
            .CLAVE_SISTEMA = "Zalrevik"
        End With
        Assert.True(DataAccess.SqlHelper.VerifyDatabaseConnection([GLOBAL].CONFIG.SystemConnectionString))
        [GLOBAL].gUsuario = Nothing
        If Classes.CLS_USUARIO.ExistUsuario_("demo", "demo") Then [GLOBAL].gUsuario = Classes.CLS_USUARIO.GetUsuaurioByLogin_("demo")
        Assert.NotNull([GLOBAL].gUsuario)
        If Verify AndAlso Verified.Add(Catalog) Then
            Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_Zalrevik().ExecuteAssemblyBookStructure()
        End If
    End Sub

    Private Function Db(ByVal cs As String, ByVal Catalog As String) As String
        Return New SqlConnectionStringBuilder(cs) With {.InitialCatalog = Catalog}.ConnectionString
    End Function

    ''' <summary>Runs the system-database (USE ZalrevikSys) sections of database/*.sql (eBook tables, default books, saved reports) in a new database.</summary>
    Private Sub LoadSystemTables(ByVal Connection As String)
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Using probe As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'dbCONF_BLOQ'", cn)
                If CInt(probe.ExecuteScalar()) > 0 Then Return
            End Using
            For Each file In IO.Directory.GetFiles(IO.Path.Combine(RepositoryRoot(), "database"), "*.sql").OrderBy(Function(f) f, StringComparer.Ordinal)
                For Each section In Text.RegularExpressions.Regex.Split(IO.File.ReadAllText(file), "^\s*USE\s+", Text.RegularExpressions.RegexOptions.Multiline).Skip(1)
                    If Not section.StartsWith("ZalrevikSys;") OrElse section.Trim().Length <= "ZalrevikSys;".Length Then Continue For
                    Using cmd As New SqlCommand(section.Substring("ZalrevikSys;".Length), cn)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            Next
        End Using
    End Sub

    Public Function RepositoryRoot() As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing AndAlso Not IO.File.Exists(IO.Path.Combine(dir.FullName, "Zalrevik.sln"))
            dir = dir.Parent
        End While
        If dir Is Nothing Then Assert.Fail("Zalrevik.sln not found above " & AppDomain.CurrentDomain.BaseDirectory)
        Return dir.FullName
    End Function

    ''' <summary>Runs an option as the ribbon and the command line do, with its screens answered by a DialogWatcher.</summary>
    Public Function RunOption(ByVal Code As String, Optional ByVal Act As Func(Of Form, Boolean) = Nothing, Optional ByVal Parameters As String() = Nothing) As DialogWatcher
        Dim watcher As New DialogWatcher(Act)
        Using watcher
            Dim opt As New CLS_MenuOption(Code)
            If Parameters IsNot Nothing Then
                For Each p In Parameters
                    opt.ParameterList.Add(p)
                Next
            End If
            opt.PerformOption()
        End Using
        Return watcher
    End Function

    ''' <summary>A private or friend field of a form (the designer's controls), by name.</summary>
    Public Function Field(Of T)(ByVal Owner As Object, ByVal Name As String) As T
        Dim type As Type = Owner.GetType()
        While type IsNot Nothing
            Dim f = type.GetField(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return CType(f.GetValue(Owner), T)
            Dim p = type.GetProperty(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then Return CType(p.GetValue(Owner), T)
            type = type.BaseType
        End While
        Throw New MissingMemberException(Owner.GetType().Name, Name)
    End Function

End Module

''' <summary>
''' Stands in for the person in front of the screens: on a WinForms timer (it ticks inside ShowDialog's and MessageBox's
''' loops) it looks at Application.OpenForms, records each new window (type, title and, for a message box, its text),
''' lets the test act on it once (Act returns True to keep it open: Act then closes it itself), and closes the rest,
''' the newest first. A message box is answered Yes/OK unless Act set its DialogResult.
''' </summary>
Public Class DialogWatcher
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly Act As Func(Of Form, Boolean)
    Private ReadOnly Handled As New HashSet(Of Form)
    Private ReadOnly Kept As New Dictionary(Of Form, Date)
    Private WithEvents Tick As New Timer With {.Interval = 150}

    Public Sub New(Optional ByVal Act As Func(Of Form, Boolean) = Nothing)
        Me.Act = Act
        Tick.Start()
    End Sub

    ''' <summary>The text of a message box (Mono's MessageBoxForm keeps it in a private field), else the window's title.</summary>
    Public Shared Function MessageText(ByVal f As Form) As String
        For Each fi In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If fi.FieldType Is GetType(String) AndAlso fi.Name.ToLower.Contains("text") Then Return CStr(fi.GetValue(f))
        Next
        Return Nothing
    End Function

    Public Shared Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name.Contains("MessageBox")
    End Function

    Private Sub OnTick(sender As Object, e As EventArgs) Handles Tick.Tick
        Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso Not f.IsDisposed).ToList()
        If open.Count = 0 Then Return
        Dim top As Form = open.Last()
        If Handled.Add(top) Then
            Seen.Add(top.GetType().Name & "|" & top.Text & If(IsMessageBox(top), "|" & MessageText(top), ""))
            If Act IsNot Nothing AndAlso Act(top) Then
                Kept(top) = Date.Now
                Return
            End If
        ElseIf Kept.ContainsKey(top) AndAlso (Date.Now - Kept(top)).TotalSeconds < 60 Then
            Return
        End If
        If IsMessageBox(top) Then
            If top.DialogResult = DialogResult.None Then top.DialogResult = If(top.Controls.Cast(Of Control).Any(Function(c) c.Text.Contains("Yes") OrElse c.Text.Contains("Sí")), DialogResult.Yes, DialogResult.OK)
        Else
            top.Close()
        End If
    End Sub

    ''' <summary>True when a window of that type was seen, or a message box whose text holds that text.</summary>
    Public Function Saw(ByVal Text As String) As Boolean
        Return Seen.Any(Function(s) s.Contains(Text))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Stop()
        Tick.Dispose()
    End Sub

End Class

Friend Module ImportSupport

    ''' <summary>
    ''' The general configuration (what option GAI saves) with its folders under the test's working folder, the XML folder
    ''' being Xml when given; and the company (what option GAC saves) as the receiver of the CFDI that WriteCfdi writes.
    ''' </summary>
    Public Function ConfigureImports(Optional ByVal Xml As String = "") As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_GeneralConfigInfo
        Dim dir As String = Environment.CurrentDirectory
        Dim bal As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_GeneralConfigBAL
        Dim info = If(bal.GetGeneralConfig(), New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_GeneralConfigInfo)
        info.ImportErrorPath = IO.Path.Combine(dir, "Errores")
        info.ImportProcesedPath = IO.Path.Combine(dir, "Procesados")
        info.ImportXmlPath = Xml & ",,"
        bal.Save(info)
        Using cn As New SqlClient.SqlConnection(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("IF NOT EXISTS (SELECT 1 FROM dbENC1 WHERE NUM_DOC = 1) INSERT INTO dbENC1 (NUM_DOC, Rfc, RazonSocial) VALUES (1, @rfc, @name)", cn)
                cmd.Parameters.AddWithValue("@rfc", "BBB010101BBB")
                cmd.Parameters.AddWithValue("@name", "Empresa Receptora")
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return info
    End Function

    ''' <summary>The issuer's certificate and seal of a stamped CFDI, of their real size (a certificate of 1,400 bytes, a seal of 256) in base64.</summary>
    Private Function Sealed() As String
        Return "NoCertificado=""30001000000400002434"" Certificado=""" & Base64(1400) & """ Sello=""" & Base64(256) & """"
    End Function

    ''' <summary>The stamp's seals and the SAT's certificate number, of their real size.</summary>
    Private Function Stamped() As String
        Return "SelloCFD=""" & Base64(256) & """ NoCertificadoSAT=""20001000000300022323"" SelloSAT=""" & Base64(256) & """"
    End Function

    Private ReadOnly Bytes As New Random(32)

    Private Function Base64(ByVal Length As Integer) As String
        Dim b(Length - 1) As Byte
        Bytes.NextBytes(b)
        Return Convert.ToBase64String(b)
    End Function

    ''' <summary>A CFDI 3.3 invoice (1,000 + 160 VAT, from AAA010101AAA to the company BBB010101BBB, or the other way round when Issued) written into Folder.</summary>
    Public Function WriteCfdi(ByVal Folder As String, ByVal Uuid As String, Optional ByVal Folio As String = "101", Optional ByVal Issued As Boolean = False) As String
        Dim xml As String =
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" " &
            "Version=""3.3"" Serie=""A"" Folio=""" & Folio & """ Fecha=""2026-03-15T10:00:00"" SubTotal=""1000.00"" Moneda=""MXN"" Total=""1160.00"" " &
            "TipoDeComprobante=""I"" MetodoPago=""PUE"" FormaPago=""03"" LugarExpedicion=""64000"" " & Sealed() & ">" &
            "<cfdi:Emisor Rfc=""" & If(Issued, "BBB010101BBB", "AAA010101AAA") & """ Nombre=""Proveedor Uno"" RegimenFiscal=""601""/>" &
            "<cfdi:Receptor Rfc=""" & If(Issued, "AAA010101AAA", "BBB010101BBB") & """ Nombre=""Empresa Receptora"" UsoCFDI=""G03""/>" &
            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" Cantidad=""2"" ClaveUnidad=""H87"" Descripcion=""Pieza"" ValorUnitario=""500"" Importe=""1000""/></cfdi:Conceptos>" &
            "<cfdi:Impuestos TotalImpuestosTrasladados=""160""><cfdi:Traslados><cfdi:Traslado Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""160""/></cfdi:Traslados></cfdi:Impuestos>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Uuid & """ FechaTimbrado=""2026-03-15T10:05:00"" " & Stamped() & "/></cfdi:Complemento>" &
            "</cfdi:Comprobante>"
        IO.Directory.CreateDirectory(Folder)
        Dim path As String = IO.Path.Combine(Folder, Uuid & ".xml")
        IO.File.WriteAllText(path, xml)
        Return path
    End Function

    ''' <summary>The department of WritePayroll's worker: longer than 50 characters, as a receipt's department may be (up to 100).</summary>
    Public Const Departamento As String = "GERENCIA DE MANTENIMIENTO INDUSTRIAL Y SERVICIOS GENERALES DE PLANTA EL SALTO"

    ''' <summary>A CFDI 3.3 Nómina 1.2 receipt (9,000 of salary less 1,000 ISR and 500 IMSS) of the company BBB010101BBB to the worker Rfc ("Trabajador Uno", department Departamento), written into Folder.</summary>
    Public Function WritePayroll(ByVal Folder As String, ByVal Uuid As String, ByVal Rfc As String) As String
        Dim xml As String =
            "<?xml version=""1.0"" encoding=""utf-8""?><cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" " &
            "xmlns:nomina12=""http://www.sat.gob.mx/nomina12"" Version=""3.3"" Serie=""N"" Folio=""1"" Fecha=""2026-03-15T10:00:00"" SubTotal=""9000.00"" Descuento=""1500.00"" Moneda=""MXN"" Total=""7500.00"" " &
            "TipoDeComprobante=""N"" MetodoPago=""PUE"" FormaPago=""99"" LugarExpedicion=""64000"" " & Sealed() & "><cfdi:Emisor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora"" RegimenFiscal=""601""/>" &
            "<cfdi:Receptor Rfc=""" & Rfc & """ Nombre=""Trabajador Uno"" UsoCFDI=""P01""/><cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""84111505"" Cantidad=""1"" ClaveUnidad=""ACT"" " &
            "Descripcion=""Pago de nómina"" ValorUnitario=""9000"" Importe=""9000"" Descuento=""1500""/></cfdi:Conceptos><cfdi:Complemento><nomina12:Nomina Version=""1.2"" TipoNomina=""O"" FechaPago=""2026-03-15"" " &
            "FechaInicialPago=""2026-03-01"" FechaFinalPago=""2026-03-15"" NumDiasPagados=""15"" TotalPercepciones=""9000"" TotalDeducciones=""1500""><nomina12:Emisor RegistroPatronal=""B5510768108""/>" &
            "<nomina12:Receptor Curp=""XEXX010101HNEXXXA4"" NumSeguridadSocial=""12345678901"" FechaInicioRelLaboral=""2019-01-16"" Antigüedad=""P374W"" TipoContrato=""01"" " &
            "Sindicalizado=""No"" TipoJornada=""01"" TipoRegimen=""02"" NumEmpleado=""" & Rfc & """ Departamento=""" & Departamento & """ Puesto=""Supervisor"" RiesgoPuesto=""2"" " &
            "PeriodicidadPago=""04"" Banco=""002"" CuentaBancaria=""1234567890"" SalarioBaseCotApor=""612.35"" SalarioDiarioIntegrado=""598.4"" ClaveEntFed=""NLE""/>" &
            "<nomina12:Percepciones TotalSueldos=""9000"" TotalGravado=""9000"" TotalExento=""0""><nomina12:Percepcion TipoPercepcion=""001"" Clave=""P001"" Concepto=""Sueldo"" ImporteGravado=""9000"" ImporteExento=""0""/></nomina12:Percepciones>" &
            "<nomina12:Deducciones TotalOtrasDeducciones=""500"" TotalImpuestosRetenidos=""1000""><nomina12:Deduccion TipoDeduccion=""002"" Clave=""D002"" Concepto=""ISR"" Importe=""1000""/>" &
            "<nomina12:Deduccion TipoDeduccion=""001"" Clave=""D001"" Concepto=""IMSS"" Importe=""500""/></nomina12:Deducciones></nomina12:Nomina><tfd:TimbreFiscalDigital Version=""1.1"" " &
            "UUID=""" & Uuid & """ FechaTimbrado=""2026-03-15T10:05:00"" " & Stamped() & "/></cfdi:Complemento></cfdi:Comprobante>"
        IO.Directory.CreateDirectory(Folder)
        Dim path As String = IO.Path.Combine(Folder, Uuid & ".xml")
        IO.File.WriteAllText(path, xml)
        Return path
    End Function

End Module
