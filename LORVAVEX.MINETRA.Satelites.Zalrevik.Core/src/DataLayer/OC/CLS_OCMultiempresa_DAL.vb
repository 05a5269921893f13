' Builds T-SQL text and runs it through SqlHelper for purchase-order and supplier-invoice data.
' Each method turns logical table names into physical ones at runtime with
' CLS_MAESTRA.GetHeaderTableName or GetDetailTableName, then puts them into the statement. String
' arguments have single quotes doubled before they are embedded as literals.
' GetAllFacturasByProject opens its own connection and calls BulkInserts on it to fill the session
' temp table #TEMP_CONTRATOS, then runs one batch that reads that table, so both steps must share
' that one open connection. The other methods each run a single lookup or update, and most wrap
' failures in a new Exception whose message starts with a short operation label.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports System.Text
Imports LORVAVEX.PROCNASA.DataAccess
Imports System.Data.SqlClient
Namespace DataLayer.OC
Public Class CLS_OCMultiempresa_DAL
    Public Property ConnectionString As String

    ''' <summary>
    ''' Returns supplier invoices (Origen 'Proveedores', TipoComprobante not 'pago') for one year
    ''' and optional month. With Estatus = 1 it returns only invoices that have no order-control
    ''' row. With any other Estatus it returns only invoices whose control row has that Estatus and
    ''' matches a partida, and it adds the columns Rechazado, MotivoRechazo, OrigenSystem,
    ''' FhaRegistro and UsuarioAlta, so the result shape depends on Estatus. Contratos must carry an
    ''' RFC column.
    ''' </summary>
    Public Function GetAllFacturasByProject(Anio As Integer, Mes As String, TipoFecha As String, Empresa As String,
                                            ProjectKey As String, ProjectId As Integer, Estatus As Integer, ConnectionString As String, Contratos As DataTable) As DataTable
        Dim Connection As SqlConnection = Nothing
        Try
            ' The connection is opened here and held until Finally because #TEMP_CONTRATOS is a
            ' local temp table that only the session which created it can see.
            Connection = New SqlConnection(ConnectionString)
            Connection.Open()

            Dim datalayer = New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim Mtable = datalayer.GetHeaderTableName("gMaestra")
            Dim Otable = datalayer.GetHeaderTableName("gControlOrdenCompra")
            Dim DocumentosExtrasTable = datalayer.GetHeaderTableName("COM_DocumentosExtras")
            Dim COM_PartidasTable = datalayer.GetHeaderTableName("COM_Partidas")

            ' This must run before the batch below, because the ExistsContratos update joins
            ' #TEMP_CONTRATOS.
            BulkInserts(Contratos, Connection)

            Dim NotasTable = datalayer.GetHeaderTableName("gNotas")
            Dim DigitalizadorTable = datalayer.GetHeaderTableName("gDigitalizador")

            ' An unresolved gMaestra name yields Nothing rather than an empty table, so callers
            ' must test for Nothing.
            If String.IsNullOrWhiteSpace(Mtable) Then
                Return Nothing
            End If

            Dim sql As New StringBuilder
            ' Doubling quotes keeps a value that contains an apostrophe inside its literal.
            ' ProjectId and Anio are integers and need no escaping.
            sql.AppendLine($"DECLARE @Empresa AS VARCHAR(50);SET @Empresa = '{Replace(Empresa, "'", "''")}';")
            sql.AppendLine($"DECLARE @ProjectKey AS VARCHAR(50);SET @ProjectKey = '{Replace(ProjectKey, "'", "''")}';")
            sql.AppendLine($"DECLARE @ProjectId AS VARCHAR(50);SET @ProjectId = '{ProjectId}';")
            sql.AppendLine($"DECLARE @Anio AS VARCHAR(50); SET @Anio = '{Anio}';")
            sql.AppendLine($"DECLARE @Mes AS VARCHAR(50); SET @Mes = '{Replace(Mes, "'", "''")}';")

            ' The INSERT below has no column list, so these columns must stay in the same order as
            ' the SELECT expressions. The conditional columns added when Estatus <> 1 line up with
            ' the conditional SELECT parts.
            sql.AppendLine("CREATE TABLE #TEMP_FACTURAS (NUM_DOC INT,FHA_ALTA DATE,TipoComprobante NVARCHAR(50),Folio NVARCHAR(50),Origen NVARCHAR(50),RazonSocialEmisor NVARCHAR(500),RazonSocialReceptor NVARCHAR(500),RFCEmisor NVARCHAR(50),RFCReceptor NVARCHAR(50),Serie NVARCHAR(50),UUID NVARCHAR(50),Mes NVARCHAR(50),Moneda NVARCHAR(50),Informacion NVARCHAR(500),ClaveNomina NVARCHAR(50),TipoNomina NVARCHAR(50),PeriodicidadPago NVARCHAR(50),AcuseCancelado NVARCHAR(50),Version NVARCHAR(50),FormaDePago NVARCHAR(50),MetodoDePago NVARCHAR(50),EstatusSAT NVARCHAR(50),FechaIniSAT NVARCHAR(50),FechaActualizacionSAT DATE,LugarExpedicion NVARCHAR(50),FechaTimbrado DATE,FechaPago DATE,FechaGeneracionPoliza DATE,FechaFacturacion DATE,FechaCancelacion DATE,FechaCambioEstatus DATE,PolizaGenerada NVARCHAR(50),AgrupacionId INT,IdPDF INT,Iva FLOAT,Subtotal FLOAT,Total FLOAT,Anio INT,Cancelado BIT,TipoCambio NVARCHAR(50),IsValid BIT,CanceladoContabilizado NVARCHAR(50),Descuento FLOAT,ISHPorcentaje FLOAT,ISHImporte FLOAT,Sucursal NVARCHAR(50),MontoPago FLOAT,NoDeOrden NVARCHAR(50),NoDePedido NVARCHAR(50),Contrato NVARCHAR(50),")
            ' These columns sit between Contrato and Estatus, matching where the SELECT places
            ' M.Rechazado and M.MotivoRechazo.
            If Estatus <> 1 Then sql.AppendLine("Rechazado BIT, MotivoRechazo  NVARCHAR(150),")
            sql.AppendLine("Estatus NVARCHAR(50), Empresa NVARCHAR(200),ProjectKey NVARCHAR(50), ProjectId INT,ExistsFiles BIT,ExistsNotes BIT,ExistsContratos BIT, CxpFolioPoliza INT, TipoContabilizado NVARCHAR(50), Prorrateo BIT")
            If Estatus <> 1 Then sql.AppendLine(", OrigenSystem NVARCHAR(50), FhaRegistro DATE, UsuarioAlta NVARCHAR(50)")
            sql.AppendLine(");")

            ' Exactly 'Fecha de Timbrado' sets @TipoFecha to 1 and filters on fechatimbrado. Any
            ' other text sets 0 and filters on fechaFacturacion.
            sql.AppendLine($"DECLARE @TipoFecha BIT; SELECT @TipoFecha = CASE WHEN '{Replace(TipoFecha, "'", "''")}' = 'Fecha de Timbrado' THEN 1 ELSE 0 END")
            sql.AppendLine("INSERT INTO #TEMP_FACTURAS SELECT M.NUM_DOC,M.FHA_ALTA,M.TipoComprobante,M.Folio,M.Origen,M.RazonSocialEmisor,M.RazonSocialReceptor,M.RFCEmisor,M.RFCReceptor,M.Serie,M.UUID,M.Mes,M.Moneda,M.Informacion,M.ClaveNomina,M.TipoNomina,M.PeriodicidadPago,M.AcuseCancelado,M.Version,M.FormaDePago,M.MetodoDePago,M.EstatusSAT,M.FechaIniSAT,M.FechaActualizacionSAT,M.LugarExpedicion,M.FechaTimbrado,M.FechaPago,M.FechaGeneracionPoliza,M.FechaFacturacion,M.FechaCancelacion,M.FechaCambioEstatus,M.PolizaGenerada,M.AgrupacionId,M.IdPDF,M.Iva,M.Subtotal,M.Total,M.Anio,M.Cancelado,M.TipoCambio,M.IsValid,M.CanceladoContabilizado,M.Descuento,M.ISHPorcentaje,M.ISHImporte,M.Sucursal,M.MontoPago, ")
            sql.AppendLine("C.NoDeOrden,C.NoDePedido,C.Contrato,")
            If Estatus <> 1 Then sql.AppendLine(" M.Rechazado, M.MotivoRechazo,")
            ' The three zeros start ExistsFiles, ExistsNotes and ExistsContratos, and the final 0
            ' starts Prorrateo. The UPDATE statements later set these to 1. TipoContabilizado 1
            ' maps to 'Automática', 2 to 'Manual', and anything else to an empty string.
            sql.AppendLine("C.Estatus,@Empresa as Empresa,@ProjectKey AS ProjectKey, @ProjectId as ProjectId, 0,0,0,C.CxpFolioPoliza, CASE WHEN C.TipoContabilizado = 1 THEN 'Automática' WHEN C.TipoContabilizado = 2 THEN 'Manual' ELSE '' END,0")
            If Estatus <> 1 Then sql.AppendLine(",P.Origen, C.FHA_ALTA, C.USUARIO")
            sql.AppendLine($"FROM {Mtable} AS M ")
            ' With a LEFT OUTER JOIN plus C.UUID IS NULL, only invoices with no control row are
            ' kept. Every C column (NoDeOrden, Estatus, CxpFolioPoliza and so on) is therefore
            ' NULL in these rows.
            If Estatus = 1 Then
                sql.AppendLine($"LEFT OUTER JOIN {Otable} AS C ON M.UUID COLLATE DATABASE_DEFAULT = C.UUID COLLATE DATABASE_DEFAULT ")
                sql.AppendLine($"WHERE M.NUM_DOC > 0 AND M.Origen = 'Proveedores' AND M.TipoComprobante <> 'pago' AND C.UUID IS NULL AND")
            Else
                ' The WHERE conditions on C.NUM_DOC, C.Estatus and P.NUM_DOC discard unmatched
                ' rows, so these left joins keep only invoices linked to a control row and to the
                ' partida with the same order number and line number.
                sql.AppendLine($"LEFT JOIN {Otable} AS C ON M.UUID COLLATE DATABASE_DEFAULT = C.UUID COLLATE DATABASE_DEFAULT ")
                sql.AppendLine($"LEFT JOIN {COM_PartidasTable} AS P ON C.NoDeOrden COLLATE DATABASE_DEFAULT = P.NumeroOrdenCompra COLLATE DATABASE_DEFAULT AND C.NoDePedido COLLATE DATABASE_DEFAULT = P.NumeroPartida COLLATE DATABASE_DEFAULT ")
                sql.AppendLine($"WHERE M.NUM_DOC > 0 AND M.Origen = 'Proveedores' AND M.TipoComprobante <> 'pago' AND C.NUM_DOC > 0 AND C.Estatus = {Estatus} AND P.NUM_DOC > 0 AND")
            End If
            ' Both WHERE branches end in AND, and this line completes the condition with the year
            ' of whichever date @TipoFecha selected.
            sql.AppendLine("CASE WHEN @TipoFecha = 1 THEN YEAR(fechatimbrado) WHEN @TipoFecha = 0 THEN YEAR(fechaFacturacion) END = CONVERT(nvarchar, @Anio) ")
            ' Mes arrives as text and is compared numerically. "0" skips this filter and returns
            ' the whole year, while "3" adds MONTH(date) = 3.
            If Mes > 0 Then sql.AppendLine("AND CASE WHEN @TipoFecha = 1 THEN MONTH(fechatimbrado) WHEN @TipoFecha = 0 THEN MONTH(fechaFacturacion) END = CONVERT(nvarchar, @Mes) ")

            ' Any matching DocId sets the flag to 1, so several files or notes for one document
            ' still give a single 1.
            sql.AppendLine($"UPDATE  R1 SET R1.ExistsFiles = 1 FROM #TEMP_FACTURAS R1 INNER JOIN {DigitalizadorTable} R2 ON R1.NUM_DOC = R2.DocId WHERE R1.NUM_DOC  = R2.DocId ")
            sql.AppendLine($"UPDATE  R1 SET R1.ExistsNotes = 1 FROM #TEMP_FACTURAS R1 INNER JOIN {NotasTable} R2 ON R1.NUM_DOC = R2.DocId WHERE R1.NUM_DOC  = R2.DocId ")
            ' Prorrateo is set when an extra document exists for the same order number and line
            ' number with NUM_DOC > 0.
            sql.AppendLine($"UPDATE  R1 SET R1.Prorrateo = 1 FROM #TEMP_FACTURAS R1 INNER JOIN {DocumentosExtrasTable} R2 ON R1.NoDeOrden COLLATE DATABASE_DEFAULT = R2.Num_Compra COLLATE DATABASE_DEFAULT WHERE R1.NoDeOrden COLLATE DATABASE_DEFAULT = R2.Num_Compra COLLATE DATABASE_DEFAULT AND R1.NoDePedido COLLATE DATABASE_DEFAULT = R2.NumPartida COLLATE DATABASE_DEFAULT AND R2.NUM_DOC >0 ")
            ' ExistsContratos is set when the emitter RFC appears among the RFCs copied in by
            ' BulkInserts.
            sql.AppendLine("UPDATE  R1 SET R1.ExistsContratos = 1 FROM #TEMP_FACTURAS R1 INNER JOIN #TEMP_CONTRATOS R2 ON R1.RFCEmisor COLLATE DATABASE_DEFAULT = R2.RFC COLLATE DATABASE_DEFAULT WHERE R1.RFCEmisor  = R2.RFC ")

            ' ExecuteDatatable returns this SELECT, and the drops that follow run in the same
            ' batch so both temp tables are removed from the session.
            sql.AppendLine("SELECT * FROM #TEMP_FACTURAS")
            sql.AppendLine("DROP TABLE #TEMP_FACTURAS")
            sql.AppendLine("DROP TABLE #TEMP_CONTRATOS")

            Return SqlHelper.ExecuteDatatable(sql.ToString(), Connection)
        Catch ex As Exception
            ' Only the message text of the original error is carried into the new exception.
            Throw New Exception($"GetAllFacturas:{ex.Message}")
        Finally
            ' Closing here covers the normal return, the early Nothing return and the exception
            ' path.
            If Connection IsNot Nothing Then Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Collects project keys granted directly to the user and through the user's groups, both with
    ''' permit = 1. It then joins them to dbPROJECTS to return PROJECTID, PROJECTNAME and
    ''' PROJECTKEY.
    ''' </summary>
    Public Function GetProjectsByUser(Initials As String, ConnectionString As String) As DataTable
        Try
            Dim sql As New StringBuilder
            sql.AppendLine($"DECLARE @Usuario nvarchar(50); Set @Usuario = '{Replace(Initials, "'", "''")}';")
            sql.AppendLine("SELECT PROJECTKEY AS projectid INTO #up FROM dbPROJECTPERMIT WHERE INICIALES = @Usuario AND PERMIT = 1")
            sql.AppendLine("SELECT GROUP_NAME INTO #UserGroups FROM dbREL_GROUP_USER WHERE INICPW = @Usuario")
            ' Group grants come from every group listed for the user in dbREL_GROUP_USER.
            sql.AppendLine("SELECT PROJECT_CODE AS projectid INTO #gp FROM dbPROJECT_PERMIT_GROUPS INNER JOIN #UserGroups ON permit = 1 AND GROUP_CODE = GROUP_NAME ")
            ' UNION removes duplicate keys, so a project granted both directly and through a group
            ' is listed once.
            sql.AppendLine("SELECT projectid INTO #p FROM #up UNION SELECT projectid FROM #gp")
            sql.AppendLine("SELECT dbP.PROJECTID,dbP.PROJECTNAME,dbP.PROJECTKEY INTO #projects FROM #p INNER JOIN dbPROJECTS AS dbP ON #p.projectid COLLATE DATABASE_DEFAULT = dbP.PROJECTKEY ")
            sql.AppendLine("SELECT * FROM #projects")
            sql.AppendLine("DROP TABLE #UserGroups")
            sql.AppendLine("DROP TABLE #up")
            sql.AppendLine("DROP TABLE #gp")
            sql.AppendLine("DROP TABLE #p")
            sql.AppendLine("DROP TABLE #projects")
            Return SqlHelper.ExecuteDatatable(sql.ToString, ConnectionString)
        Catch ex As Exception
            Throw New Exception($"GetProjectsByUser: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Reads from the global corporate connection string rather than a parameter. It returns the
    ''' first matching row, or Nothing when no project has the key.
    ''' </summary>
    Public Function GetProjectByKey(ProjectKey As String) As DataRow
        Try
            Dim sql As String = $"SELECT * FROM dbPROJECTS WHERE PROJECTKEY = '{Replace(ProjectKey, "'", "''")}'"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, PROCNASA.[GLOBAL].CONFIG_CORP.DbMinetraConnectionString)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then Return dt.Rows(0)
            Return Nothing
        Catch ex As Exception
            Throw New Exception($"GetProjectByKey: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Returns KioskoId from the first general-config row, or 0 when the table has no rows. A NULL
    ''' KioskoId becomes an empty string, which CInt rejects, so the call throws.
    ''' </summary>
    Public Function ProjectKioskoId(ConnectionString As String) As Integer
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim Table = datalayer.GetHeaderTableName("gMaestra")
            Dim GeneralConfigTable = datalayer.GetHeaderTableName("gGeneralConfig")
            Dim sql As String = $"SELECT TOP 1 KioskoId FROM {GeneralConfigTable}"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                Return CInt(dt.Rows(0)("KioskoId").ToString)
            End If
            Return 0
        Catch ex As Exception
            Throw New Exception($"ProjectKioskoId: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Returns one column named RFC with each value once, which is the column BulkInserts maps into
    ''' #TEMP_CONTRATOS.
    ''' </summary>
    Public Function GetAllContratos(KioskoConnectionString As String) As DataTable
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = KioskoConnectionString}
            Dim KioskoTable = datalayer.GetHeaderTableName("Contratos")
            Dim sql As String = $"SELECT DISTINCT(RFC) FROM {KioskoTable}"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, KioskoConnectionString)
            Return dt
        Catch ex As Exception
            Throw New Exception($"GetAllContratos: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Creates #TEMP_CONTRATOS on the given open connection and copies the RFC column of dt into
    ''' it. A second call on the same session fails because the table already exists. The return
    ''' value is always Nothing.
    ''' </summary>
    Public Function BulkInserts(dt As DataTable, ByRef Connection As SqlConnection) As Object
        Try
            Dim sql As String = "CREATE TABLE [dbo].[#TEMP_CONTRATOS](RFC NVARCHAR(50))"
            SqlHelper.ExecuteDatatable(sql, Connection)
            Using bulkcopy As New SqlBulkCopy(Connection)
                bulkcopy.ColumnMappings.Add(New SqlBulkCopyColumnMapping("RFC", "RFC"))
                bulkcopy.DestinationTableName = "#TEMP_CONTRATOS"
                ' SqlBulkCopy measures this timeout in seconds.
                bulkcopy.BulkCopyTimeout = 1000
                bulkcopy.WriteToServer(dt)
                bulkcopy.Close()
            End Using
        Catch ex As Exception
            Throw New Exception($"BulkInserts: {ex.Message}")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns every contract row whose RFC equals the argument, or an empty table when none match.
    ''' </summary>
    Public Function GetContratosByRFC(RFC As String, ConnectionString As String) As DataTable
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim KioskoTable = datalayer.GetHeaderTableName("Contratos")

            Dim sql As String = $"select NUM_DOC, NumeroDocumento, Notas, RFC, Documento from {KioskoTable} where RFC = '{Replace(RFC, "'", "''")}'"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
            Return dt
        Catch ex As Exception
            Throw New Exception($"GetContratos: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Looks up the uploaded-file row whose Campo equals NumeroDocumento and whose Enc_Det equals
    ''' NUM_DOC. It returns the first such row, or Nothing.
    ''' </summary>
    Public Function GetContrato(NUM_DOC As String, NumeroDocumento As String, RFC As String, EconnectionString As String) As DataRow
        Try
            Dim Data As Byte() = Nothing
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = EconnectionString}
            Dim dbFilesUploaded = datalayer.GetHeaderTableName("dbFilesUploaded")

            Dim sql As String = $"SELECT TOP 1 * FROM {dbFilesUploaded} WHERE Campo = '{Replace(NumeroDocumento, "'", "''")}' AND Enc_Det = '{Replace(NUM_DOC, "'", "''")}'"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, EconnectionString)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then Return dt.Rows(0)
            Return Nothing
        Catch ex As Exception
            Throw New Exception($"GetContrato: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet with the export-poliza configuration header table named HEADER and the
    ''' detail table named DETAIL. It returns Nothing when either physical table name cannot be
    ''' resolved.
    ''' </summary>
    Public Function LoadConfigFields(ConnectionString As String) As DataSet
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim HeadertableName = datalayer.GetHeaderTableName("ConfigExportPoliza")
            Dim DetailtableName = datalayer.GetDetailTableName("ConfigExportPoliza")

            If String.IsNullOrWhiteSpace(HeadertableName) OrElse String.IsNullOrWhiteSpace(DetailtableName) Then Return Nothing

            Dim Hsql = $"SELECT * FROM {HeadertableName}"
            Dim Dsql = $"SELECT * FROM {DetailtableName}"

            Dim data As New DataSet
            Dim Header As DataTable = SqlHelper.ExecuteDatatable(Hsql, ConnectionString)
            Header.TableName = "HEADER"
            Dim Detail As DataTable = SqlHelper.ExecuteDatatable(Dsql, ConnectionString)
            Detail.TableName = "DETAIL"
            data.Tables.Add(Header)
            data.Tables.Add(Detail)
            Return data
        Catch ex As Exception
            Throw New Exception($"LoadConfigFields: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows for the folio. An unresolved table name gives Nothing, while an unknown
    ''' folio gives an empty table.
    ''' </summary>
    Public Function GetPolizaByFolio(FolioPoliza As String, ConnectionString As String) As DataTable
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim tableName = datalayer.GetHeaderTableName("ePoliza")

            If String.IsNullOrWhiteSpace(tableName) Then Return Nothing

            Dim sql As String = $"SELECT * FROM {tableName} WHERE FolioPoliza = '{Replace(FolioPoliza, "'", "''")}'"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
            Return dt
        Catch ex As Exception
            Throw New Exception($"GetPoliza: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the order has at least one partida whose control row exists (NUM_DOC &gt;
    ''' 0) but has no UUID yet. Partidas without any control row are excluded by C.NUM_DOC &gt; 0.
    ''' </summary>
    Public Function ExistsPartidasPendientes(OrdenCompra As String, ConnectionString As String) As Boolean
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim ComPartidasTable = datalayer.GetHeaderTableName("COM_Partidas")
            Dim gControlOrdenCompraTable = datalayer.GetHeaderTableName("gControlOrdenCompra")

            Dim sql As String = $"SELECT * FROM {ComPartidasTable} P LEFT OUTER JOIN {gControlOrdenCompraTable} C ON P.NumeroOrdenCompra = C.NoDeOrden And P.NumeroPartida = C.NoDePedido and C.NUM_DOC >0 WHERE P.NUM_DOC > 0 and C.NUM_DOC > 0 and P.NumeroOrdenCompra ='{Replace(OrdenCompra, "'", "''")}'  And C.UUID IS NULL"

            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception($"ExistsPartidasPendientes: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Sets Activo = 0 on the order's rows. The WHERE does not test Activo, so an order that is
    ''' already closed still returns True whenever a row with NUM_DOC &gt; 0 exists.
    ''' </summary>
    Public Function CerrarOrdenCompra(OrdenCompra As String, ConnectionString As String) As Boolean
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim table = datalayer.GetHeaderTableName("COM_OrdenesCompra")

            Dim sql As String = $"UPDATE {table} SET Activo = 0 WHERE OrdenCompra = '{Replace(OrdenCompra, "'", "''")}' AND NUM_DOC > 0"
            Dim affectedRows As Integer = SqlHelper.ExecuteNonQuery(sql, ConnectionString)
            Return affectedRows > 0
        Catch ex As Exception
            Throw New Exception($"CerrarOrdenCompra: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Reads Activo from the first matching row. A missing row or a NULL Activo both give False.
    ''' </summary>
    Public Function IsOpenOC(OrdenCompra As String, ConnectionString As String) As Boolean
        Try
            Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim table = datalayer.GetHeaderTableName("COM_OrdenesCompra")

            Dim sql As String = $"SELECT TOP 1 Activo FROM {table} WHERE OrdenCompra = '{Replace(OrdenCompra, "'", "''")}' AND NUM_DOC > 0"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then Return CBool(If(IsDBNull(dt.Rows(0)("Activo")), False, dt.Rows(0)("Activo")))
            Return False
        Catch ex As Exception
            Throw New Exception($"IsOpenOC: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Marks every gMaestra row with this UUID as rejected and stores the reason. These are the
    ''' columns GetAllFacturasByProject returns when Estatus &lt;&gt; 1. There is no Try, so errors
    ''' reach the caller unwrapped.
    ''' </summary>
    Public Sub RechazarFactura(UUID As String, motivoRechazo As String, ConnectionString As String)
        Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
        Dim Mtable = datalayer.GetHeaderTableName("gMaestra")
        Dim PTable = datalayer.GetHeaderTableName("COM_Partidas")
        Dim sql As String = $"UPDATE {Mtable} SET Rechazado = '1', MotivoRechazo = '{Replace(motivoRechazo, "'", "''")}' where UUID = '{Replace(UUID, "'", "''")}'"

        SqlHelper.ExecuteNonQuery(sql, ConnectionString)
    End Sub
    ''' <summary>
    ''' Updates the account and expense values only on the partida that matches the invoice UUID,
    ''' order number and line number. When nothing matches, no row changes and no error is raised.
    ''' </summary>
    Public Sub ChangeGasto(UUID As String, NumeroOrdenCompra As String, NumeroPartida As String, CtaContable As String, NuevoGasto As String, ConnectionString As String)
        Dim datalayer As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
        Dim Mtable = datalayer.GetHeaderTableName("gMaestra")
        Dim PTable = datalayer.GetHeaderTableName("COM_Partidas")
        Dim sql As String = $"UPDATE {PTable} SET CtaContable='{Replace(CtaContable, "'", "''")}', ConGasto='{Replace(NuevoGasto, "'", "''")}' where UUIDFactura = '{Replace(UUID, "'", "''")}' AND NumeroOrdenCompra= '{Replace(NumeroOrdenCompra, "'", "''")}' AND NumeroPartida ='{Replace(NumeroPartida, "'", "''")}'"

        SqlHelper.ExecuteNonQuery(sql, ConnectionString)
    End Sub

End Class
End Namespace
