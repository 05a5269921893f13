Imports System.Globalization

Namespace BusinessLayer.OC

    ''' <summary>Invoices received by every project (company) the user may see, and the purchase-order steps run on a project's database.</summary>
    Public Class CLS_OCMultiempresa_BAL
        ''' <summary>
        ''' One data-access object reused by every call; the SQL of every method here lives there.
        ''' </summary>
        Private ReadOnly Dal As New DataLayer.OC.CLS_OCMultiempresa_DAL

        ''' <summary>The corporate database (dbPROJECTS, permits), read by LoadConfigCorp.</summary>
        Public Property CorpConnectionString As String

        Public Sub LoadConfigCorp()
            ' Prefers the corporate connection and falls back to the system connection of the
            ' current configuration when it is empty.
            CorpConnectionString = PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraConnectionString
            If String.IsNullOrEmpty(CorpConnectionString) Then CorpConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        End Sub

        ''' <summary>The system database of a project of Projects.sys (by its id).</summary>
        Private Function ProjectConnection(ByVal ProjectId As Integer) As String
            ' An unknown project id throws instead of returning Nothing, so every caller below
            ' gets a connection string or an exception.
            Dim p As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            Dim info = p.GetProjectFromSys(ProjectId)
            If info Is Nothing Then Throw New Exception(String.Format("No existe el proyecto {0} en la configuración", ProjectId))
            Return p.GetConnectionStringsObject(info).SystemConnectionString
        End Function

        Public Function GetProjectConnectionString(ByVal ProjectKey As String) As String
            ' Resolves the key to a project id through the corporate data, then to that project's
            ' connection; an unknown key throws as well.
            Dim row = Dal.GetProjectByKey(ProjectKey)
            If row Is Nothing Then Throw New Exception(String.Format("No existe el proyecto {0}", ProjectKey))
            Return ProjectConnection(CInt(row("PROJECTID")))
        End Function

        Public Function GetKioskoConnection(ByVal ConnectionString As String) As String
            ' The DAL reads the kiosk's project id from the given database, and that id is
            ' resolved like any other project.
            Return ProjectConnection(Dal.ProjectKioskoId(ConnectionString))
        End Function

        Public Function GetFacturasByUserAndProjects(ByVal Anio As Integer, ByVal Mes As String, ByVal Iniciales As String, ByVal Estatus As Integer) As DataTable
            ' Loads the corporate connection only when none was set or loaded before.
            If String.IsNullOrEmpty(CorpConnectionString) Then LoadConfigCorp()
            ' Stays Nothing until a project returns data, so with no projects, or none returning a
            ' table, the result is Nothing rather than an empty table.
            Dim result As DataTable = Nothing
            For Each p As DataRow In Dal.GetProjectsByUser(Iniciales, CorpConnectionString).Rows
                Dim cs = ProjectConnection(CInt(p("PROJECTID")))
                ' The empty table with just an RFC column is what the invoice query receives when
                ' reading contracts throws for any reason, such as a project with no kiosk.
                Dim contratos As New DataTable
                contratos.Columns.Add("RFC", GetType(String))
                Try
                    contratos = Dal.GetAllContratos(GetKioskoConnection(cs))
                Catch
                    ' A project without a kiosk has no contracts.
                End Try
                ' Each project is queried on its own database, filtered by the stamping date for
                ' the given year and month, and passed the project's name, key and id.
                Dim dt = Dal.GetAllFacturasByProject(Anio, Mes, "Fecha de Timbrado", CStr(p("PROJECTNAME")), CStr(p("PROJECTKEY")), CInt(p("PROJECTID")), Estatus, cs, contratos)
                If dt Is Nothing Then Continue For
                ' Later tables are merged into the first; Merge adds any columns the first lacks,
                ' so all projects' rows end up in one table.
                If result Is Nothing Then result = dt Else result.Merge(dt)
            Next
            Return result
        End Function

        ''' <summary>
        ''' This method and the ones below pass straight to the DAL; the caller supplies the
        ''' project's connection, e.g. from GetProjectConnectionString.
        ''' </summary>
        Public Function GetContratosByRFC(ByVal RFC As String, ByVal ConnectionString As String) As DataTable
            Return Dal.GetContratosByRFC(RFC, ConnectionString)
        End Function

        Public Function GetContrato(ByVal NUM_DOC As String, ByVal NumeroDocumento As String, ByVal RFC As String, ByVal ConnectionString As String) As DataRow
            Return Dal.GetContrato(NUM_DOC, NumeroDocumento, RFC, ConnectionString)
        End Function

        Public Function ExistsPartidasPendientes(ByVal OrdenCompra As String, ByVal ConnectionString As String) As Boolean
            Return Dal.ExistsPartidasPendientes(OrdenCompra, ConnectionString)
        End Function

        Public Function IsOpenOC(ByVal OrdenCompra As String, ByVal ConnectionString As String) As Boolean
            Return Dal.IsOpenOC(OrdenCompra, ConnectionString)
        End Function

        Public Function CerrarOrdenCompra(ByVal OrdenCompra As String, ByVal ConnectionString As String) As Boolean
            Return Dal.CerrarOrdenCompra(OrdenCompra, ConnectionString)
        End Function

        Public Sub RechazarFactura(ByVal UUID As String, ByVal MotivoRechazo As String, ByVal ConnectionString As String)
            Dal.RechazarFactura(UUID, MotivoRechazo, ConnectionString)
        End Sub

        Public Sub ChangeGasto(ByVal UUID As String, ByVal NumeroOrdenCompra As String, ByVal NumeroPartida As String, ByVal CtaContable As String, ByVal NuevoGasto As String, ByVal ConnectionString As String)
            Dal.ChangeGasto(UUID, NumeroOrdenCompra, NumeroPartida, CtaContable, NuevoGasto, ConnectionString)
        End Sub

        ''' <summary>The lines of the accounting voucher (ePoliza) of that folio.</summary>
        Public Function PolizasToExport(ByVal FolioPoliza As String, ByVal ConnectionString As String) As DataTable
            Return Dal.GetPolizaByFolio(FolioPoliza, ConnectionString)
        End Function

        ''' <summary>The voucher as text: a line of column names, then one line a row, fields separated by "|".</summary>
        Public Function GenerateScript(ByVal DtPoliza As DataTable) As String
            Dim sb As New System.Text.StringBuilder
            ' The first line joins the column names, e.g. columns A, B and C give "A|B|C".
            sb.AppendLine(String.Join("|", DtPoliza.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
            For Each r As DataRow In DtPoliza.Rows
                ' DBNull becomes an empty field and other values use the invariant culture, so
                ' 1234.5 is written "1234.5" whatever the machine's locale.
                sb.AppendLine(String.Join("|", r.ItemArray.Select(Function(v) If(IsDBNull(v), "", Convert.ToString(v, CultureInfo.InvariantCulture)))))
            Next
            ' AppendLine ends every line with a newline, the last one included.
            Return sb.ToString()
        End Function
    End Class

End Namespace
