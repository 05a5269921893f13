' Reads and writes the gControlOrdenCompra book, whose rows tie an invoice UUID to a purchase
' order number and line, and answers the lookups used to match supplier invoices against open
' purchase-order lines. Physical table names are not hard-coded: they come from CLS_MAESTRA at run
' time, or from DBMAESTRA and DBCONF_BLOQ inside the generated T-SQL. The constructor loads
' ConnectionString and HeaderTableName from CONFIG, and the query methods depend on both. A row is
' live while NUM_DOC is positive: Delete negates NUM_DOC, and nearly every query filters on
' NUM_DOC > 0, so deleted rows drop out. The UpdateUUDFact methods write UUIDFactura on
' COM_Partidas rows, and the matching queries treat any line with a non-empty UUIDFactura as
' already invoiced.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Funciones

Namespace DataLayer.OC
''' <summary>
''' Inherits CLS_BaseDataObject, but each query here builds its own SQL text and runs it through
''' SqlHelper with the instance's ConnectionString.
''' </summary>
Public Class CLS_gControlOrdenCompra_DAL
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Book name passed to CLS_MAESTRA and to the book helpers. The methods that read m_BookName
    ''' directly keep using this constant even if a subclass overrides BookName.
    ''' </summary>
    Public Const m_BookName As String = "gControlOrdenCompra"

    ''' <summary>
    ''' Overridable. The constructor, Insert and Update read the book name through this property, so
    ''' a subclass override changes the table they target.
    ''' </summary>
    Public Overridable ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Private m_ConnectionString As String

    Public Property ConnectionString As String
        Get
            Return m_ConnectionString
        End Get
        Set(value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Used by the queries that read this book's own table (the GetEntityObject overloads,
    ''' GetEntityObjectOCByPart, Delete). The other methods resolve their table names on each call.
    ''' </summary>
    Public HeaderTableName As String = String.Empty

    ''' <summary>
    ''' Takes the system connection string from CONFIG and resolves the physical header table for
    ''' BookName through CLS_MAESTRA. Both steps are skipped together when CONFIG is Nothing or its
    ''' connection string is empty, which leaves ConnectionString as Nothing and HeaderTableName
    ''' empty until the caller sets them.
    ''' </summary>
    Public Sub New()
        If Not CONFIG Is Nothing Then
            If Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then
                Me.ConnectionString = CONFIG.SystemConnectionString
                Dim ModuloDAL As New CLS_MAESTRA
                Me.HeaderTableName = ModuloDAL.GetHeaderTableName(Me.BookName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a T-SQL string literal; for example,
    ''' ab'c becomes ab''c. Nothing passes through unchanged, and String.Format then renders it as
    ''' an empty string. Table names and numeric arguments are not passed through here.
    ''' </summary>
    Private Shared Function EscapeSql(Value As String) As String
        If Value Is Nothing Then Return Value
        Return Value.Replace("'", "''")
    End Function

#Region "Operaciones CRUD"

    ''' <summary>
    ''' Returns every live header row. When the query finds none it returns Nothing rather than an
    ''' empty table, so callers must test for Nothing before reading Rows.
    ''' </summary>
    Public Function GetEntityObject() As DataTable

        Try

            Dim strSelect = String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0", Me.HeaderTableName)
            Dim dt = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    Return dt
                End If
            End If

            Return Nothing

        Catch ex As Exception
            ' Any failure is rethrown as a plain Exception that carries only a method-prefixed
            ' message. The caught exception is not attached, so callers see the message text and
            ' not the original exception type.
            Dim msg = $"CLS_gControlOrdenCompra_DAL.GetEntityObject: {ex.Message}"
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

    ''' <summary>
    ''' Maps one header row to the entity. A column is copied only when it is not DBNull, so null
    ''' columns keep the entity's default values. Every column named here must exist in the row's
    ''' table; otherwise indexing by name throws and the error is rewrapped.
    ''' </summary>
    Public Function GetEntityObject(ByVal Row As DataRow) As CLS_gControlOrdenCompra_Info

        Try

            If Row Is Nothing Then
                Throw New Exception("No recibí los datos para llenar el objeto entidad.")
            End If

            Dim gControlOrdenCompraInfo = New CLS_gControlOrdenCompra_Info

            If Not Row Is Nothing Then
                With gControlOrdenCompraInfo

                    ' Num_Doc becomes Id, the key that Update uses to target the row.
                    If Not IsDBNull(Row("Num_Doc")) Then .Id = CInt(Row("Num_Doc"))
                    If Not IsDBNull(Row("UUID")) Then .UUID = CStr(Row("UUID"))
                    If Not IsDBNull(Row("NoDeOrden")) Then .NoDeOrden = CStr(Row("NoDeOrden"))
                    If Not IsDBNull(Row("NoDePedido")) Then .NoDePedido = CStr(Row("NoDePedido"))
                    If Not IsDBNull(Row("RfcProveedor")) Then .RFCProveedor = CStr(Row("RfcProveedor"))
                    If Not IsDBNull(Row("Estatus")) Then .Estatus = CInt(Row("Estatus"))
                    If Not IsDBNull(Row("Contrato")) Then .Contrato = CStr(Row("Contrato"))
                    If Not IsDBNull(Row("CxpFolioPoliza")) Then .CxpFolioPoliza = CInt(Row("CxpFolioPoliza"))
                    ' Insert writes this enum as a numeric field, and it is cast back to
                    ' TipoContabilizacion here.
                    If Not IsDBNull(Row("TipoContabilizado")) Then .TipoContabilizado = CType(Row("TipoContabilizado"), CLS_gControlOrdenCompra_Info.TipoContabilizacion)
                End With
            End If

            Return gControlOrdenCompraInfo

        Catch ex As Exception
            Dim msg = $"CLS_gControlOrdenCompra_DAL.GetEntityObject: {ex.Message}"
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

    ''' <summary>
    ''' Looks up one header by its document number. Unlike GetEntityObjectOCByPart, a miss returns a
    ''' new empty entity rather than Nothing, so callers detect "not found" by inspecting the
    ''' returned fields, not by comparing with Nothing.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_gControlOrdenCompra_Info

        Try

            ' The extra NUM_DOC > 0 test means a zero or negative Id, such as the negated number
            ' of a deleted row, never matches.
            Dim strSelect = String.Format("SELECT * FROM {0} WHERE NUM_DOC = {1} AND NUM_DOC > 0", Me.HeaderTableName, Id)
            Dim dt = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)
            Dim gControlOrdenCompraInfo = New CLS_gControlOrdenCompra_Info

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    ' Only the first row is mapped; the Id filter on its own should yield at most
                    ' one.
                    gControlOrdenCompraInfo = GetEntityObject(dt.Rows(0))
                End If
            End If

            Return gControlOrdenCompraInfo

        Catch ex As Exception
            Dim msg = String.Format("CLS_gControlOrdenCompra_DAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function


    ''' <summary>
    ''' Sends the eight mapped columns to Functions.InsertinBook and passes its integer result
    ''' straight back to the caller. Id is not included in the list.
    ''' </summary>
    Public Function Insert(gControlOrdenCompraInfo As CLS_gControlOrdenCompra_Info) As Integer

        Try

            If Not gControlOrdenCompraInfo Is Nothing Then
                With gControlOrdenCompraInfo

                    Dim ListaCampos = New List(Of CLS_FieldValues)
                    With gControlOrdenCompraInfo
                        'Insertar los campos del encabezado:
                        ListaCampos.Add(New CLS_FieldValues("UUID", .UUID, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("NoDeOrden", .NoDeOrden, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("NoDePedido", .NoDePedido, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("RfcProveedor", .RFCProveedor, FieldType.cadena))
                        ' Numeric fields still travel as strings through CStr, tagged
                        ' FieldType.numero; for example, Estatus 3 is sent as "3".
                        ListaCampos.Add(New CLS_FieldValues("Estatus", CStr(.Estatus), FieldType.numero))
                        ListaCampos.Add(New CLS_FieldValues("Contrato", .Contrato, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("CxpFolioPoliza", CStr(.CxpFolioPoliza), FieldType.numero))
                        ListaCampos.Add(New CLS_FieldValues("TipoContabilizado", CStr(.TipoContabilizado), FieldType.numero))
                    End With

                    'Inserción del Libro gControlOrdenCompra:
                    '----------------------------------------------------------------------------------
                    Dim idNewBook As Integer = Functions.InsertinBook(Me.BookName, ListaCampos, Nothing, Me.ConnectionString)
                    Return idNewBook

                End With
            Else
                ' A Nothing entity goes through the same wrapping as any other failure, so the
                ' message reads "CLS_gControlOrdenCompra_DAL.Insert: No recibí el parámetro
                ' correcto.".
                Throw New Exception("No recibí el parámetro correcto.")
            End If

        Catch ex As Exception
            Dim msg = String.Format("CLS_gControlOrdenCompra_DAL.Insert: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function


    ''' <summary>
    ''' Rewrites the same eight columns as Insert on the row whose Num_Doc equals the entity's Id,
    ''' and returns whatever UpdateinBook returns. The column list must stay in step with Insert and
    ''' with GetEntityObject(Row), so that a read-modify-write round trip keeps every field.
    ''' </summary>
    Public Function Update(gControlOrdenCompraInfo As CLS_gControlOrdenCompra_Info) As Integer

        Try

            If Not gControlOrdenCompraInfo Is Nothing Then
                With gControlOrdenCompraInfo

                    Dim ListaCampos = New List(Of CLS_FieldValues)
                    With gControlOrdenCompraInfo
                        'Actualizar los campos del encabezado:
                        ListaCampos.Add(New CLS_FieldValues("UUID", .UUID, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("NoDeOrden", .NoDeOrden, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("NoDePedido", .NoDePedido, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("RfcProveedor", .RFCProveedor, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("Estatus", CStr(.Estatus), FieldType.numero))
                        ListaCampos.Add(New CLS_FieldValues("Contrato", .Contrato, FieldType.cadena))
                        ListaCampos.Add(New CLS_FieldValues("CxpFolioPoliza", CStr(.CxpFolioPoliza), FieldType.numero))
                        ListaCampos.Add(New CLS_FieldValues("TipoContabilizado", CStr(.TipoContabilizado), FieldType.numero))
                    End With

                    'Actualización del Libro gControlOrdenCompra:
                    '----------------------------------------------------------------------------------
                    Return Functions.UpdateinBook(Me.BookName, ListaCampos, Nothing, gControlOrdenCompraInfo.Id, Me.ConnectionString)

                End With
            Else
                Throw New Exception("No recibí el parámetro correcto.")
            End If

        Catch ex As Exception
            Dim msg = String.Format("CLS_gControlOrdenCompra_DAL.Update: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

    Public Function Delete(ByVal Id As Integer) As Integer

        Dim strUpdate = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = {1}; SELECT @@RowCount ", Me.HeaderTableName, Id)
        Dim NumAffectedRows As Integer = CInt(SqlHelper.ExecuteScalar(strUpdate, Me.ConnectionString))

        Return NumAffectedRows

    End Function

#End Region

#Region "Metodos Especificos_COLOQUE AQUI LOS MÉTODOS NO CRUD CREADOS PARA ESTE DATA ACCESS OBJECT"

    ''' <summary>
    ''' Only builds and returns the T-SQL batch text; nothing runs here. The caller executes the
    ''' script and reads its single result set of unlinked supplier invoices, each graded 0, 1 or 2
    ''' by how closely it matches open purchase-order lines.
    ''' </summary>
    Public Function GetFactBySinOC() As String

        Dim Script As String = String.Empty

        Try

            Dim blibro As New CLS_MAESTRA
            Dim Bloque As String = String.Empty
            Dim TabForma As String = String.Empty
            Dim NombreTabla As String = String.Empty

            ' This table is resolved in .NET and spliced into the script text. The script looks up
            ' the other three tables itself.
            NombreTabla = blibro.GetHeaderTableName(Me.BookName)

            Dim sbScript As New Text.StringBuilder

            sbScript.AppendLine("DECLARE @GMAESTRA NVARCHAR(50)")
            sbScript.AppendLine("DECLARE @COM_PARTIDA NVARCHAR(50)")
            sbScript.AppendLine("DECLARE @COM_ORDENESCOMPRA NVARCHAR(50)")
            sbScript.AppendLine("DECLARE @SQL NVARCHAR(MAX)")
            sbScript.AppendLine("")
            ' Each block name resolves to its header table through the active DBCONF_BLOQ entry
            ' and DBMAESTRA.TAB_ENC. TOP 1 picks one entry when several are active.
            sbScript.AppendLine("SET @GMAESTRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='GMAESTRA' AND ESTATUS='A'));")
            sbScript.AppendLine("SET @COM_PARTIDA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_PARTIDAS' AND ESTATUS='A'));")
            sbScript.AppendLine("SET @COM_ORDENESCOMPRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_ORDENESCOMPRA' AND ESTATUS='A'));")
            sbScript.AppendLine("")
            ' #TMP collects candidate invoices together with their CON_OC grade. #RFCOC holds the
            ' supplier RFCs that still have uninvoiced lines.
            sbScript.AppendLine("CREATE TABLE #TMP (FOLIO NVARCHAR(50), SERIE NVARCHAR(50),UUID NVARCHAR(50),EMISOR NVARCHAR(50), RAZONSOCIALEMISOR NVARCHAR(MAX), RECEPTOR NVARCHAR(50), RAZONSOCIALRECEPTOR NVARCHAR(MAX), FECHATIMBRADO DATETIME,TOTAL FLOAT, MONEDA NVARCHAR(50),NODEORDEN NVARCHAR(50), NODEPEDIDO NVARCHAR(50), CON_OC INT)")
            sbScript.AppendLine("CREATE TABLE #RFCOC(RFC NVARCHAR(50))")
            sbScript.AppendLine("")
            ' Dynamic SQL is needed because the table names live in variables. Quotes inside these
            ' literals are doubled, so ''pago'' reaches the inner statement as 'pago'.
            sbScript.AppendLine("SET @SQL ='INSERT INTO #TMP'+ CHAR(13)")
            sbScript.AppendLine("SET @SQL= @SQL + 'SELECT M.FOLIO, M.SERIE, M.UUID,M.RFCEMISOR AS EMISOR, M.RAZONSOCIALEMISOR , M.RFCRECEPTOR AS RECEPTOR,M.RAZONSOCIALRECEPTOR, M.FECHATIMBRADO,M.TOTAL, M.MONEDA,O.NODEORDEN, O.NODEPEDIDO,0 FROM '+@GMAESTRA+' M'+ CHAR(13)")
            sbScript.AppendLine(String.Format("SET @SQL= @SQL + 'LEFT OUTER JOIN {0} O ON O.UUID COLLATE DATABASE_DEFAULT = M.UUID COLLATE DATABASE_DEFAULT AND O.NUM_DOC >0' + CHAR(13)", NombreTabla))
            ' Keeps live supplier invoices (origin 'Proveedores', type other than 'pago', UUID of
            ' at most 36 characters) that have no live control row. The LEFT JOIN combined with
            ' O.UUID IS NULL is an anti-join, so an invoice already linked through this book is
            ' left out, and NODEORDEN and NODEPEDIDO always come back NULL.
            sbScript.AppendLine("SET @SQL= @SQL + 'WHERE LEN(M.UUID)<=36 AND M.NUM_DOC >0 AND O.UUID IS NULL AND M.TipoComprobante <>''pago'' AND M.Origen =''Proveedores'' ORDER BY M.UUID'+ CHAR(13)")
            sbScript.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            sbScript.AppendLine("")
            ' Collects each distinct supplier RFC that appears among the #TMP issuers and still
            ' has a line with an empty UUIDFACTURA. The equality repeated in the WHERE turns the
            ' LEFT JOIN into an inner match.
            sbScript.AppendLine("SET @SQL ='INSERT INTO #RFCOC'+ CHAR(13)")
            sbScript.AppendLine("SET @SQL= @SQL + 'SELECT DISTINCT P.RFCProveedor FROM '+@COM_PARTIDA+' P'+ CHAR(13)")
            sbScript.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN #TMP OS ON P.RFCProveedor COLLATE DATABASE_DEFAULT  = OS.EMISOR  AND P.NUM_DOC >0'+ CHAR(13)")
            sbScript.AppendLine("SET @SQL= @SQL + 'WHERE P.RFCProveedor COLLATE DATABASE_DEFAULT  = OS.EMISOR AND ISNULL(P.UUIDFACTURA,'''') ='''''+ CHAR(13)")
            sbScript.AppendLine("EXECUTE SP_EXECUTESQL @SQL")

            sbScript.AppendLine("")
            ' Grade 1: the invoice's issuer has at least one uninvoiced purchase-order line,
            ' whatever its amount.
            sbScript.AppendLine("UPDATE OC SET CON_OC =1 FROM #TMP OC")
            sbScript.AppendLine("INNER JOIN #RFCOC R ON OC.EMISOR COLLATE DATABASE_DEFAULT = R.RFC COLLATE DATABASE_DEFAULT")
            sbScript.AppendLine("WHERE OC.EMISOR COLLATE DATABASE_DEFAULT = R.RFC COLLATE DATABASE_DEFAULT")
            sbScript.AppendLine("")
            ' Grade 2 replaces grade 1 when a live pending line of the same supplier has a
            ' GranTotal exactly equal to the invoice TOTAL and belongs to an order whose TipoOrden
            ' is not 'E'. Because the C.TipoOrden test sits in the WHERE, a line with no matching
            ' order row is not graded 2. Example: a 1160.00 invoice from a supplier with an open
            ' 1160.00 line on such an order ends as 2.
            sbScript.AppendLine("SET @SQL ='UPDATE OC SET CON_OC =2 FROM #TMP OC'+ CHAR(13)")
            sbScript.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@COM_PARTIDA+' r ON OC.EMISOR COLLATE DATABASE_DEFAULT = R.RFCProveedor COLLATE DATABASE_DEFAULT AND OC.TOTAL = r.GranTotal AND r.NUM_DOC >0'+ CHAR(13)")
            sbScript.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@COM_ORDENESCOMPRA+' C ON C.ClaveProveedor = r.RFCProveedor AND C.OrdenCompra = r.NumeroOrdenCompra '+ CHAR(13)")
            sbScript.AppendLine("SET @SQL= @SQL + 'WHERE OC.EMISOR COLLATE DATABASE_DEFAULT = R.RFCProveedor COLLATE DATABASE_DEFAULT AND OC.TOTAL = r.GranTotal  AND C.TipoOrden <>''E''  AND ISNULL(r.UUIDFACTURA,'''') ='''''+ CHAR(13)")
            sbScript.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            sbScript.AppendLine("")
            ' Strongest matches come first: grade 2, then 1, then 0 for invoices whose supplier
            ' has no open line.
            sbScript.AppendLine("SELECT * FROM #TMP order by CON_OC DESC")
            sbScript.AppendLine("")
            ' The temp tables are dropped inside the same batch, so the script can run again on
            ' the same connection without CREATE TABLE failing.
            sbScript.AppendLine("DROP TABLE #TMP")
            sbScript.AppendLine("DROP TABLE #RFCOC")
            sbScript.AppendLine("")

            Script = sbScript.ToString()
            Return Script

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Returns the active, live orders whose ClaveProveedor equals the given RFC, excluding
    ''' TipoOrden 'E' and 'A'.
    ''' </summary>
    Public Function GetOrdenesCompraByRfc(Rfc As String) As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableOrdenesCompra As String = mDAL.GetHeaderTableName("COM_OrdenesCompra")
            Dim strSelect As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND ClaveProveedor = '{1}' AND Activo = 1 AND TipoOrden <>'E' AND TipoOrden <>'A'", TableOrdenesCompra, EscapeSql(Rfc))
            Return SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("GetOrdenesCompraByRFC: {0}", ex.Message))
        End Try

    End Function


    Public Function GetPartidasByOC(OC As String) As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            Dim TableOCExpress As String = mDAL.GetHeaderTableName(m_BookName)
            ' Returns the lines of one order that are not yet recorded in this book. The join
            ' pairs NumeroOrdenCompra with NoDeOrden and NumeroPartida with NoDePedido, and
            ' C.NoDePedido IS NULL keeps only lines without a live control row. A deleted control
            ' row (negative NUM_DOC) fails the join condition, so its line shows up again. SELECT
            ' * returns the columns of both tables.
            Dim strSelect As String = String.Format("SELECT * FROM {0} P LEFT OUTER JOIN {1} C ON P.NumeroOrdenCompra = C.NoDeOrden And P.NumeroPartida = C.NoDePedido and C.NUM_DOC >0 WHERE P.NUM_DOC > 0 and P.NumeroOrdenCompra ='{2}' And C.NoDePedido IS NULL", TablePartidas, TableOCExpress, EscapeSql(OC))
            Return SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("GetPartidasByRfc: {0}", ex.Message))
        End Try

    End Function


    ''' <summary>
    ''' Lookup lists for pickers. Each Ayuda method returns columns from the live rows of one
    ''' catalog book, with the table name resolved through CLS_MAESTRA on every call.
    ''' </summary>
    Public Function AyudaContratos() As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableContratos As String = mDAL.GetHeaderTableName("COM_Contratos")
            Dim strSelect As String = String.Format("select Clave,Contrato ,Descripcion from {0} where NUM_DOC >0", TableContratos)
            Return SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("AyudaContratos: {0}", ex.Message))
        End Try

    End Function

    Public Function AyudaGastos() As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableCPTOGASTOS As String = mDAL.GetHeaderTableName("COM_ConceptosGastos")
            ' Returns every column of the expense concepts, while the other Ayuda lookups pick
            ' only two or three.
            Dim strSelect As String = String.Format("select * from {0} where NUM_DOC >0", TableCPTOGASTOS)
            Return SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("AyudaGastos: {0}", ex.Message))
        End Try

    End Function

    Public Function AyudaCentrosCosto() As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableCENTROSCOSTOS As String = mDAL.GetHeaderTableName("COM_CentrosCostos")
            Dim strSelect As String = String.Format("select Clave,CentroCosto from {0} where NUM_DOC >0", TableCENTROSCOSTOS)
            Return SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("AyudaCentrosCosto: {0}", ex.Message))
        End Try

    End Function

    Public Function AyudaProveedores() As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TablePrincipal As String = mDAL.GetHeaderTableName("eSupplier")
            ' Supplier list of RFC and RazonSocial, read from the same eSupplier table that
            ' GetRazonSocialProveedor reads a single name from.
            Dim strSelect As String = String.Format("select RFC, RazonSocial from {0} where (num_doc>0)", TablePrincipal)
            Return SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("AyudaProveedores: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Writes the detail rows for one COM_Partidas header. CLS_Funciones.CreateScriptsTable builds
    ''' a SQL script from the DataTable, the book's template and the header id, and the script runs
    ''' only when it is not empty. The method returns 1 on every success; failures come back as a
    ''' plain Exception with the inner message only.
    ''' </summary>
    Public Function InsertDetPartida(DTPartidas As DataTable, IDPartida As String) As Integer


        Try

            Dim LibroDAL As New CLS_MAESTRA
            Dim nbDetPartida As String = LibroDAL.GetDetailTableName("COM_Partidas")

            Dim BookInfo = New CLS_BookInfo
            Dim CLBook = New CLS_Book
            BookInfo = CLBook.GetBook("COM_Partidas")


            Dim IdBook As Integer = BookInfo.Id

            Dim StrScript As String = String.Empty
            Dim ClsFuncion As New CLS_Funciones
            ' IDPartida arrives as text and is converted with CInt, so a non-numeric value throws
            ' before any SQL runs; "12" targets header 12.
            StrScript = CStr(ClsFuncion.CreateScriptsTable(DTPartidas, BookInfo.TemplateId, "D", CInt(IDPartida), "COM_Partidas"))


            If Not String.IsNullOrEmpty(StrScript) Then
                SqlHelper.ExecuteNonQuery(StrScript, Me.ConnectionString)
            End If

            Return 1
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Same steps as InsertDetPartida, but against the COM_OrdenesCompra book and its template,
    ''' with IDOC as the parent document number.
    ''' </summary>
    Public Function InsertDetOC(DetOC As DataTable, IDOC As String) As Integer


        Try

            Dim LibroDAL As New CLS_MAESTRA
            Dim nbDetPartida As String = LibroDAL.GetDetailTableName("COM_OrdenesCompra")

            Dim BookInfo = New CLS_BookInfo
            Dim CLBook = New CLS_Book
            BookInfo = CLBook.GetBook("COM_OrdenesCompra")


            Dim IdBook As Integer = BookInfo.Id

            Dim StrScript As String = String.Empty
            Dim ClsFuncion As New CLS_Funciones
            StrScript = CStr(ClsFuncion.CreateScriptsTable(DetOC, BookInfo.TemplateId, "D", CInt(IDOC), "COM_OrdenesCompra"))


            If Not String.IsNullOrEmpty(StrScript) Then
                SqlHelper.ExecuteNonQuery(StrScript, Me.ConnectionString)
            End If

            Return 1
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Proposes the next order number for a type. It reads the most recently created live order of
    ''' that type (highest NUM_DOC, not the highest order number) and adds one to that order's
    ''' numeric suffix.
    ''' </summary>
    Public Function NewOCExpress(TipoOC As CLS_gControlOrdenCompra_Info.TipoOrdenCompra) As String


        Try

            Dim mDAL As New CLS_MAESTRA
            Dim dt As DataTable
            Dim OC As String = String.Empty

            Dim NumDOC As String = String.Empty

            Dim TableOrdeneCompra As String = mDAL.GetHeaderTableName("COM_OrdenesCompra")
            Dim strSelect As String = String.Empty

            ' TipoOC.ToString yields the enum member's name, which must equal the TipoOrden text
            ' stored in COM_OrdenesCompra for the lookup to find anything.
            strSelect = String.Format("SELECT top 1 OrdenCompra FROM {0} where num_doc>0 and TipoOrden='{1}' order by NUM_DOC desc " + vbCrLf, TableOrdeneCompra, TipoOC.ToString)

            dt = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

            ' If the query returns no table at all, OC stays empty and an empty string is
            ' returned.
            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    ' Example for a type named T: the last order 'OC-T-41' loses its 'OC-T-'
                    ' prefix, which leaves '41'. A stored number that does not follow this pattern
                    ' leaves non-numeric text, and CDbl then throws.
                    NumDOC = dt.Rows(0)("OrdenCompra").ToString.Replace(String.Format("OC-{0}-", TipoOC.ToString), "")
                    ' The suffix goes through Double and is written back without padding, so 41
                    ' becomes 'OC-T-42' and 'OC-T-009' would be followed by 'OC-T-10'.
                    OC = String.Format("OC-{0}-{1}", TipoOC.ToString, CDbl(NumDOC) + 1)
                Else
                    ' The first order of a type starts at 1.
                    OC = String.Format("OC-{0}-1", TipoOC.ToString)
                End If
            End If

            Return OC

        Catch ex As Exception
            Throw New Exception(String.Format("NewOCExpress: {0}", ex.Message))
        End Try

    End Function


    ''' <summary>
    ''' Finds the control row for one order line by NoDeOrden and NoDePedido. It returns Nothing
    ''' when no live row matches, and only the first row when several match.
    ''' </summary>
    Public Function GetEntityObjectOCByPart(ByVal OC As String, Partida As String) As CLS_gControlOrdenCompra_Info

        Try

            Dim strSelect = String.Format("SELECT * FROM {0} WHERE NoDeOrden ='{1}' and NoDePedido ='{2}'  AND NUM_DOC > 0", Me.HeaderTableName, EscapeSql(OC), EscapeSql(Partida))
            Dim dt = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)
            Dim gControlOrdenCompraInfo As CLS_gControlOrdenCompra_Info = Nothing

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    gControlOrdenCompraInfo = GetEntityObject(dt.Rows(0))
                End If
            End If

            Return gControlOrdenCompraInfo

        Catch ex As Exception
            Dim msg = String.Format("CLS_gControlOrdenCompra_DAL.GetEntityObjectOCByPart: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function


    ''' <summary>
    ''' Returns a DataSet whose table "ENC" holds the matching COM_Partidas header rows and whose
    ''' table "DET" holds the detail rows of the first header, read through GetDetPartida.
    ''' </summary>
    Public Function GetPartida(NumOC As String, NumPartida As String) As DataSet


        Try

            Dim mDAL As New CLS_MAESTRA
            Dim DtTable As DataTable


            Dim DtSetOC As New DataSet
            ' When no header matches, this empty table without columns is what ends up as "DET".
            Dim DttenInsp As DataTable = New DataTable("DET")


            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            Dim strSelect As String = String.Format("SELECT * FROM {0}  where NUM_DOC >0 and NumeroPartida ='{1}' and NumeroOrdenCompra ='{2}'", TablePartidas, EscapeSql(NumPartida), EscapeSql(NumOC))
            DtTable = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)
            DtTable.TableName = "ENC"

            If Not DtTable Is Nothing Then
                If DtTable.Rows.Count > 0 Then
                    DttenInsp = GetDetPartida(DtTable.Rows(0)("NUM_DOC").ToString)
                    DttenInsp.TableName = "DET"
                End If
            End If

            ' Tables are added in the order ENC, then DET, so callers can also reach them by index
            ' 0 and 1.
            DtSetOC.Tables.Add(DtTable)
            DtSetOC.Tables.Add(DttenInsp)

            Return DtSetOC

        Catch ex As Exception
            Throw New Exception(String.Format("GetPartida: {0}", ex.Message))
        End Try

    End Function

    Public Function GetDetPartida(IdPartida As String) As DataTable


        Try

            Dim mDAL As New CLS_MAESTRA
            Dim DtSetOrden As New DataSet
            Dim dtDetPartida As DataTable

            Dim TableNameDet As String = mDAL.GetDetailTableName("COM_Partidas")
            ' Detail rows are keyed by their header's NUM_DOC. No NUM_DOC > 0 test applies here,
            ' and IdPartida must convert to an integer.
            Dim strSelect As String = String.Format("SELECT * FROM {0}  where NUM_DOC ={1}", TableNameDet, CInt(IdPartida))
            dtDetPartida = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)


            Return dtDetPartida

        Catch ex As Exception
            Throw New Exception(String.Format("GetDetPartida: {0}", ex.Message))
        End Try

    End Function


    ''' <summary>
    ''' Stamps an invoice UUID on every live COM_Partidas row that matches the order and line
    ''' number. Once UUIDFactura is non-empty, the line stops qualifying in the matching queries,
    ''' which require ISNULL(UUIDFactura,'') = ''. No row count is returned, so an unknown line
    ''' produces no error.
    ''' </summary>
    Public Sub UpdateUUDFactPartida(OC As String, NumPartida As String, UUID As String)

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            Dim strUpdate As String = String.Format("UPDATE {0} SET UUIDFactura='{1}' where NUM_DOC >0 and NumeroPartida ='{2}' and NumeroOrdenCompra ='{3}'", TablePartidas, EscapeSql(UUID), EscapeSql(NumPartida), EscapeSql(OC))
            SqlHelper.ExecuteNonQuery(strUpdate, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("UpdateUUDFactPartida: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Returns the business name of the first live supplier row with this RFC, or an empty string
    ''' when there is none.
    ''' </summary>
    Public Function GetRazonSocialProveedor(RFC As String) As String

        Try
            Dim dt As DataTable
            Dim strRazonSocial As String = String.Empty

            Dim mDAL As New CLS_MAESTRA
            Dim TableeSupplier As String = mDAL.GetHeaderTableName("eSupplier")
            Dim strSelect = String.Format("select RazonSocial from {0} where (num_doc>0) and RFC='{1}'", TableeSupplier, EscapeSql(RFC))

            dt = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

            If dt IsNot Nothing And dt.Rows.Count > 0 Then
                strRazonSocial = dt.Rows(0)("RazonSocial").ToString
            End If


            Return strRazonSocial

        Catch ex As Exception
            Throw New Exception(String.Format("GetRazonSocialProveedor: {0}", ex.Message))
        End Try

    End Function


    Public Sub UpdateUUDFactAndCtaContableAndConPago(OC As String, NumPartida As String, UUID As String, CtaContable As String, ConGasto As String)

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            ' Selects rows the same way as UpdateUUDFactPartida and sets CtaContable and ConGasto
            ' in the same statement, so the three values change together.
            Dim strUpdate As String = String.Format("UPDATE {0} SET UUIDFactura='{1}', CtaContable='{2}', ConGasto ='{3}' where NUM_DOC >0 and NumeroPartida ='{4}' and NumeroOrdenCompra ='{5}'", TablePartidas, EscapeSql(UUID), EscapeSql(CtaContable), EscapeSql(ConGasto), EscapeSql(NumPartida), EscapeSql(OC))
            SqlHelper.ExecuteNonQuery(strUpdate, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("UpdateUUDFactAndCtaContableAndConPago: {0}", ex.Message))
        End Try

    End Sub


    Public Sub UpdateContratoOC(OC As String, Contrato As String)

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableOrdenCompra As String = mDAL.GetHeaderTableName("COM_OrdenesCompra")
            ' Sets NoContrato on every live order with this number, active or not. GetContratoOC
            ' reads the value back only from rows where activo = 1.
            Dim strUpdate As String = String.Format("UPDATE {0} SET NoContrato='{1}' where NUM_DOC >0 and OrdenCompra ='{2}'", TableOrdenCompra, EscapeSql(Contrato), EscapeSql(OC))
            SqlHelper.ExecuteNonQuery(strUpdate, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("UpdateContratoOC: {0}", ex.Message))
        End Try

    End Sub

    Public Function GetContratoOC(OC As String) As String

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableOrdenesCompra As String = mDAL.GetHeaderTableName("COM_OrdenesCompra")
            ' Returns an empty string when no live, active order matches. Otherwise it returns
            ' NoContrato of the first match, and a DBNull value also comes back as an empty string
            ' through ToString.
            Dim strSelect As String = String.Format("select NoContrato from {0} where NUM_DOC >0 and OrdenCompra ='{1}' and activo=1", TableOrdenesCompra, EscapeSql(OC))
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(strSelect, Me.ConnectionString)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                Return dt.Rows(0)("NoContrato").ToString
            Else
                Return ""
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("GetContratoOC: {0}", ex.Message))
        End Try

    End Function


    ''' <summary>
    ''' Lists the active, live orders of one supplier (TipoOrden neither 'E' nor 'A') that own at
    ''' least one uninvoiced line whose GranTotal equals Total exactly. The WHERE conditions on P
    ''' make the LEFT JOIN act as an inner join, and DISTINCT folds an order with several such lines
    ''' into one row. Example: with Total 1160.00, an order is listed only if one of its open lines
    ''' has GranTotal 1160.00.
    ''' </summary>
    Public Function GetOrdenesCompraByRfcAndTotal2(Rfc As String, Total As Decimal) As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableOrdenesCompra As String = mDAL.GetHeaderTableName("COM_OrdenesCompra")
            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            Dim strSelect As New Text.StringBuilder

            strSelect.AppendLine(String.Format("SELECT DISTINCT OC.OrdenCompra,OC.FechaEntrega,OC.Moneda,OC.GranTotal FROM {0} OC", TableOrdenesCompra))
            strSelect.AppendLine(String.Format("LEFT OUTER JOIN {0} P ON P.NumeroOrdenCompra = OC.OrdenCompra ", TablePartidas))
            strSelect.AppendLine(String.Format("WHERE OC.NUM_DOC > 0 AND OC.ClaveProveedor = '{0}' AND OC.Activo = 1 AND OC.TipoOrden <>'E' AND OC.TipoOrden <>'A' AND ISNULL(P.UUIDFactura,'') ='' AND P.GranTotal ={1}", EscapeSql(Rfc), Total))

            Return SqlHelper.ExecuteDatatable(strSelect.ToString, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("GetOrdenesCompraByRFC2: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Returns the open lines of order OC whose GranTotal equals Total: live, with no UUIDFactura,
    ''' and with no live control row pairing them with an invoice. The final SELECT of #TMP2 is the
    ''' batch's result set.
    ''' </summary>
    Public Function GetPartidasByOCAndTotal2(OC As String, Total As Decimal) As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            Dim TableOCExpress As String = mDAL.GetHeaderTableName(m_BookName)
            Dim strSelect As New Text.StringBuilder

            strSelect.AppendLine("DECLARE @GMAESTRA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @COM_PARTIDA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @COM_ORDENESCOMPRA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @SQL NVARCHAR(MAX)")
            strSelect.AppendLine("DECLARE @GORDENESCOMPRA NVARCHAR(50)")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @GMAESTRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='GMAESTRA' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @COM_PARTIDA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_PARTIDAS' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @COM_ORDENESCOMPRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_ORDENESCOMPRA' AND ESTATUS='A'));")
            ' Same resolution as the other three tables; the block name GCONTROLORDENCOMPRA
            ' locates this book's own table.
            strSelect.AppendLine("SET @GORDENESCOMPRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='GCONTROLORDENCOMPRA' AND ESTATUS='A'));")
            strSelect.AppendLine("")
            ' #TMP holds unlinked invoices, #RFCOC the order/line pairs matched to them by
            ' supplier and total, and #TMP2 the candidate lines.
            strSelect.AppendLine("CREATE TABLE #TMP (UUID NVARCHAR(50),EMISOR NVARCHAR(50), RAZONSOCIALEMISOR NVARCHAR(MAX), RECEPTOR NVARCHAR(50), RAZONSOCIALRECEPTOR NVARCHAR(MAX), FECHATIMBRADO DATETIME,TOTAL FLOAT,NODEORDEN NVARCHAR(50), NODEPEDIDO NVARCHAR(50), CON_OC INT)")
            strSelect.AppendLine("CREATE TABLE #RFCOC(NUMPARTIDA NVARCHAR(50),NUMORDEN NVARCHAR(50))")
            strSelect.AppendLine("CREATE TABLE #TMP1(NUMORDEN NVARCHAR(50),NUMPARTIDA NVARCHAR(50))")
            strSelect.AppendLine("CREATE TABLE #TMP2 (ORDENCOMPRA NVARCHAR(50),NUMPARTIDA NVARCHAR(50),FECHAACEPTACION DATETIME,MONEDA NVARCHAR(50),GRANTOTAL FLOAT)")
            strSelect.AppendLine("")
            ' Unlinked invoices are live, have a UUID of at most 36 characters and have no live
            ' control row with the same UUID. Unlike GetFactBySinOC, there is no filter on Origen
            ' or TipoComprobante.
            strSelect.AppendLine("SET @SQL ='INSERT INTO #TMP'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT M.UUID,M.RFCEMISOR AS EMISOR, M.RAZONSOCIALEMISOR , M.RFCRECEPTOR AS RECEPTOR,M.RAZONSOCIALRECEPTOR, M.FECHATIMBRADO,M.TOTAL,O.NODEORDEN, O.NODEPEDIDO,0 FROM '+@GMAESTRA+' M'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@GORDENESCOMPRA+' O ON O.UUID COLLATE DATABASE_DEFAULT = M.UUID COLLATE DATABASE_DEFAULT AND O.NUM_DOC >0' + CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'WHERE LEN(M.UUID)<=36 AND M.NUM_DOC >0 AND O.UUID IS NULL ORDER BY M.UUID'+ CHAR(13)")
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            ' Collects open lines (empty UUIDFACTURA) whose supplier RFC and GranTotal both equal
            ' those of some unlinked invoice. DISTINCT keeps each order/line pair once, even when
            ' several invoices match it.
            strSelect.AppendLine("SET @SQL ='INSERT INTO #RFCOC'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT DISTINCT P.NumeroPartida,P.NumeroOrdenCompra FROM '+@COM_PARTIDA+' P'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN #TMP OS ON P.RFCProveedor COLLATE DATABASE_DEFAULT  = OS.EMISOR  AND P.NUM_DOC >0'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'WHERE P.RFCProveedor COLLATE DATABASE_DEFAULT = OS.EMISOR AND ISNULL(P.UUIDFACTURA,'''') ='''' AND P.GranTotal = OS.TOTAL'+ CHAR(13)")
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @SQL ='INSERT INTO #TMP2'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT NumeroOrdenCompra,NumeroPartida,FechaAceptacion ,Moneda,GranTotal FROM '+@COM_PARTIDA+' P '+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@GORDENESCOMPRA+' C ON P.NUMEROORDENCOMPRA = C.NODEORDEN AND P.NUMEROPARTIDA = C.NODEPEDIDO AND C.NUM_DOC >0 '+ CHAR(13)")
            ' OC is escaped twice. The first doubling is consumed by the outer literal built here,
            ' and the second by the inner literal that sp_executesql runs. Example: A'B is sent as
            ' A''''B, @SQL holds A''B, and the executed statement compares with 'A'B'. Total is
            ' inserted as a bare number.
            strSelect.AppendLine(String.Format("SET @SQL= @SQL + 'WHERE P.NUM_DOC > 0 AND P.NUMEROORDENCOMPRA =''{0}''  AND P.GRANTOTAL = {1} AND ISNULL(P.UUIDFactura,'''')='''' AND C.NODEPEDIDO IS NULL'+ CHAR(13)", EscapeSql(EscapeSql(OC)), Total))
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            strSelect.AppendLine("SELECT * FROM #TMP2")
            strSelect.AppendLine("")
            strSelect.AppendLine("DROP TABLE #TMP")
            strSelect.AppendLine("DROP TABLE #RFCOC")
            strSelect.AppendLine("DROP TABLE #TMP1")
            strSelect.AppendLine("DROP TABLE #TMP2")

            Return SqlHelper.ExecuteDatatable(strSelect.ToString, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("GetPartidasByOCAndTotal2: {0}", ex.Message))
        End Try

    End Function


    ''' <summary>
    ''' Lists the supplier's orders to offer when an invoice amount matches no line exactly. #TMP2
    ''' gets every live, uninvoiced, unlinked line of any order whose GranTotal differs from Total.
    ''' Lines whose amount equals an unlinked invoice of the same supplier are then removed. The
    ''' result lists the active, live orders of the supplier with TipoOrden neither 'E' nor 'A'.
    ''' </summary>
    Public Function GetOrdenesCompraByRfcAndTotal1(Rfc As String, Total As Decimal) As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TableOrdenesCompra As String = mDAL.GetHeaderTableName("COM_OrdenesCompra")
            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            Dim strSelect As New Text.StringBuilder

            strSelect.AppendLine("DECLARE @GMAESTRA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @COM_PARTIDA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @COM_ORDENESCOMPRA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @GORDENESCOMPRA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @SQL NVARCHAR(MAX)")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @GMAESTRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='GMAESTRA' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @COM_PARTIDA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_PARTIDAS' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @COM_ORDENESCOMPRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_ORDENESCOMPRA' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @GORDENESCOMPRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='GCONTROLORDENCOMPRA' AND ESTATUS='A'));")
            strSelect.AppendLine("")
            strSelect.AppendLine("CREATE TABLE #TMP (UUID NVARCHAR(50),EMISOR NVARCHAR(50), RAZONSOCIALEMISOR NVARCHAR(MAX), RECEPTOR NVARCHAR(50), RAZONSOCIALRECEPTOR NVARCHAR(MAX), FECHATIMBRADO DATETIME,TOTAL FLOAT,NODEORDEN NVARCHAR(50), NODEPEDIDO NVARCHAR(50), CON_OC INT)")
            strSelect.AppendLine("CREATE TABLE #RFCOC(NUMPARTIDA NVARCHAR(50),NUMORDEN NVARCHAR(50))")
            strSelect.AppendLine("CREATE TABLE #TMP1(NUMORDEN NVARCHAR(50),NUMPARTIDA NVARCHAR(50))")
            strSelect.AppendLine("CREATE TABLE #TMP2 (ORDENCOMPRA NVARCHAR(50),NUMPARTIDA NVARCHAR(50),FECHAACEPTACION DATETIME,MONEDA NVARCHAR(50),GRANTOTAL FLOAT)")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @SQL ='INSERT INTO #TMP'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT M.UUID,M.RFCEMISOR AS EMISOR, M.RAZONSOCIALEMISOR , M.RFCRECEPTOR AS RECEPTOR,M.RAZONSOCIALRECEPTOR, M.FECHATIMBRADO,M.TOTAL,O.NODEORDEN, O.NODEPEDIDO,0 FROM '+@GMAESTRA+' M'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@GORDENESCOMPRA+' O ON O.UUID COLLATE DATABASE_DEFAULT = M.UUID COLLATE DATABASE_DEFAULT AND O.NUM_DOC >0' + CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'WHERE LEN(M.UUID)<=36 AND M.NUM_DOC >0 AND O.UUID IS NULL ORDER BY M.UUID'+ CHAR(13)")
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @SQL ='INSERT INTO #RFCOC'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT DISTINCT P.NumeroPartida,P.NumeroOrdenCompra FROM '+@COM_PARTIDA+' P'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN #TMP OS ON P.RFCProveedor COLLATE DATABASE_DEFAULT  = OS.EMISOR  AND P.NUM_DOC >0'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'WHERE P.RFCProveedor COLLATE DATABASE_DEFAULT = OS.EMISOR AND ISNULL(P.UUIDFACTURA,'''') ='''' AND P.GranTotal = OS.TOTAL'+ CHAR(13)")
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @SQL ='INSERT INTO #TMP2'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT NumeroOrdenCompra,NumeroPartida,FechaAceptacion ,Moneda,GranTotal FROM '+@COM_PARTIDA+' P '+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@GORDENESCOMPRA+' C ON P.NUMEROORDENCOMPRA = C.NODEORDEN AND P.NUMEROPARTIDA = C.NODEPEDIDO AND C.NUM_DOC >0 '+ CHAR(13)")
            ' No order filter applies here, unlike in GetPartidasByOCAndTotal1, so #TMP2 spans the
            ' lines of all orders.
            strSelect.AppendLine(String.Format("SET @SQL= @SQL + 'WHERE P.NUM_DOC > 0 AND P.GRANTOTAL <> {0} AND ISNULL(P.UUIDFactura,'''')='''' AND C.NODEPEDIDO IS NULL'+ CHAR(13)", Total))
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            ' Removes from #TMP2 every line that #RFCOC already pairs with an invoice of equal
            ' total, leaving those lines to the exact-amount queries. Example: with Total 1160.00,
            ' a 500.00 line whose supplier has an unlinked 500.00 invoice is dropped, while a
            ' 480.00 line stays.
            strSelect.AppendLine("DELETE T2")
            strSelect.AppendLine("FROM #TMP2 T2")
            strSelect.AppendLine("INNER JOIN #RFCOC T1")
            strSelect.AppendLine("ON T2.ORDENCOMPRA =T1.NUMORDEN AND T2.NUMPARTIDA= T1.NUMPARTIDA ")
            strSelect.AppendLine("WHERE T2.ORDENCOMPRA =T1.NUMORDEN AND T2.NUMPARTIDA= T1.NUMPARTIDA")
            strSelect.AppendLine("")

            ' This dynamic SELECT is the batch's only row-returning statement. DISTINCT folds the
            ' duplicates that the join to #TMP2 creates when an order has several lines there.
            strSelect.AppendLine("SET @SQL ='SELECT DISTINCT OC.OrdenCompra,OC.FechaEntrega,OC.Moneda,OC.GranTotal FROM '+@COM_ORDENESCOMPRA+' OC'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN #TMP2 P ON P.ORDENCOMPRA  COLLATE DATABASE_DEFAULT= OC.OrdenCompra COLLATE DATABASE_DEFAULT'+ CHAR(13)")
            ' Rfc is escaped twice for the nested literal, in the same way as OC in
            ' GetPartidasByOCAndTotal2.
            strSelect.AppendLine(String.Format("SET @SQL= @SQL + 'WHERE OC.NUM_DOC > 0 AND OC.ClaveProveedor = ''{0}'' AND OC.Activo = 1 AND OC.TipoOrden <>''E'' AND OC.TipoOrden <>''A'''+ CHAR(13)", EscapeSql(EscapeSql(Rfc))))
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            strSelect.AppendLine("DROP TABLE #TMP")
            strSelect.AppendLine("DROP TABLE #RFCOC")
            strSelect.AppendLine("DROP TABLE #TMP1")
            strSelect.AppendLine("DROP TABLE #TMP2")

            strSelect.AppendLine("")

            Return SqlHelper.ExecuteDatatable(strSelect.ToString, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("GetOrdenesCompraByRFC1: {0}", ex.Message))
        End Try

    End Function


    ''' <summary>
    ''' Returns the lines of order OC to offer when the invoice total differs: open, unlinked lines
    ''' whose GranTotal is not Total, minus those whose amount already equals an unlinked invoice of
    ''' the same supplier. It is the counterpart of GetPartidasByOCAndTotal2, which returns the
    ''' exact-amount lines of the same order.
    ''' </summary>
    Public Function GetPartidasByOCAndTotal1(OC As String, Total As Decimal) As DataTable

        Try

            Dim mDAL As New CLS_MAESTRA
            Dim TablePartidas As String = mDAL.GetHeaderTableName("COM_Partidas")
            Dim TableOCExpress As String = mDAL.GetHeaderTableName(m_BookName)
            Dim strSelect As New Text.StringBuilder

            strSelect.AppendLine("DECLARE @GMAESTRA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @COM_PARTIDA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @COM_ORDENESCOMPRA NVARCHAR(50)")
            strSelect.AppendLine("DECLARE @SQL NVARCHAR(MAX)")
            strSelect.AppendLine("DECLARE @GORDENESCOMPRA NVARCHAR(50)")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @GMAESTRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='GMAESTRA' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @COM_PARTIDA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_PARTIDAS' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @COM_ORDENESCOMPRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='COM_ORDENESCOMPRA' AND ESTATUS='A'));")
            strSelect.AppendLine("SET @GORDENESCOMPRA = (SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ =( SELECT TOP 1 CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ='GCONTROLORDENCOMPRA' AND ESTATUS='A'));")
            strSelect.AppendLine("")
            strSelect.AppendLine("CREATE TABLE #TMP (UUID NVARCHAR(50),EMISOR NVARCHAR(50), RAZONSOCIALEMISOR NVARCHAR(MAX), RECEPTOR NVARCHAR(50), RAZONSOCIALRECEPTOR NVARCHAR(MAX), FECHATIMBRADO DATETIME,TOTAL FLOAT,NODEORDEN NVARCHAR(50), NODEPEDIDO NVARCHAR(50), CON_OC INT)")
            strSelect.AppendLine("CREATE TABLE #RFCOC(NUMPARTIDA NVARCHAR(50),NUMORDEN NVARCHAR(50))")
            strSelect.AppendLine("CREATE TABLE #TMP1(NUMORDEN NVARCHAR(50),NUMPARTIDA NVARCHAR(50))")
            strSelect.AppendLine("CREATE TABLE #TMP2 (ORDENCOMPRA NVARCHAR(50),NUMPARTIDA NVARCHAR(50),FECHAACEPTACION DATETIME,MONEDA NVARCHAR(50),GRANTOTAL FLOAT)")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @SQL ='INSERT INTO #TMP'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT M.UUID,M.RFCEMISOR AS EMISOR, M.RAZONSOCIALEMISOR , M.RFCRECEPTOR AS RECEPTOR,M.RAZONSOCIALRECEPTOR, M.FECHATIMBRADO,M.TOTAL,O.NODEORDEN, O.NODEPEDIDO,0 FROM '+@GMAESTRA+' M'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@GORDENESCOMPRA+' O ON O.UUID COLLATE DATABASE_DEFAULT = M.UUID COLLATE DATABASE_DEFAULT AND O.NUM_DOC >0' + CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'WHERE LEN(M.UUID)<=36 AND M.NUM_DOC >0 AND O.UUID IS NULL ORDER BY M.UUID'+ CHAR(13)")
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @SQL ='INSERT INTO #RFCOC'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT DISTINCT P.NumeroPartida,P.NumeroOrdenCompra FROM '+@COM_PARTIDA+' P'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN #TMP OS ON P.RFCProveedor COLLATE DATABASE_DEFAULT  = OS.EMISOR  AND P.NUM_DOC >0'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'WHERE P.RFCProveedor COLLATE DATABASE_DEFAULT = OS.EMISOR AND ISNULL(P.UUIDFACTURA,'''') ='''' AND P.GranTotal = OS.TOTAL'+ CHAR(13)")
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            strSelect.AppendLine("SET @SQL ='INSERT INTO #TMP2'+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'SELECT NumeroOrdenCompra,NumeroPartida,FechaAceptacion ,Moneda,GranTotal FROM '+@COM_PARTIDA+' P '+ CHAR(13)")
            strSelect.AppendLine("SET @SQL= @SQL + 'LEFT OUTER JOIN '+@GORDENESCOMPRA+' C ON P.NUMEROORDENCOMPRA = C.NODEORDEN AND P.NUMEROPARTIDA = C.NODEPEDIDO AND C.NUM_DOC >0 '+ CHAR(13)")
            ' The order filter and the double escaping match GetPartidasByOCAndTotal2; only the
            ' amount test is inverted to <>.
            strSelect.AppendLine(String.Format("SET @SQL= @SQL + 'WHERE P.NUM_DOC > 0 AND P.NUMEROORDENCOMPRA =''{0}''  AND P.GRANTOTAL <> {1} AND ISNULL(P.UUIDFactura,'''')='''' AND C.NODEPEDIDO IS NULL'+ CHAR(13)", EscapeSql(EscapeSql(OC)), Total))
            strSelect.AppendLine("EXECUTE SP_EXECUTESQL @SQL")
            strSelect.AppendLine("")
            ' Same removal as in GetOrdenesCompraByRfcAndTotal1: a line that already matches an
            ' unlinked invoice by supplier and amount is kept out of this list.
            strSelect.AppendLine("DELETE T2")
            strSelect.AppendLine("FROM #TMP2 T2")
            strSelect.AppendLine("INNER JOIN #RFCOC T1")
            strSelect.AppendLine("ON T2.ORDENCOMPRA =T1.NUMORDEN AND T2.NUMPARTIDA= T1.NUMPARTIDA ")
            strSelect.AppendLine("WHERE T2.ORDENCOMPRA =T1.NUMORDEN AND T2.NUMPARTIDA= T1.NUMPARTIDA ")
            strSelect.AppendLine("")
            ' The remaining #TMP2 rows are the result. The DROP statements that follow clear the
            ' temp tables, so the batch can run again on the same connection.
            strSelect.AppendLine("SELECT * FROM #TMP2")
            strSelect.AppendLine("")
            strSelect.AppendLine("DROP TABLE #TMP")
            strSelect.AppendLine("DROP TABLE #RFCOC")
            strSelect.AppendLine("DROP TABLE #TMP1")
            strSelect.AppendLine("DROP TABLE #TMP2")

            Return SqlHelper.ExecuteDatatable(strSelect.ToString, Me.ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("GetPartidasByOCAndTotal1: {0}", ex.Message))
        End Try

    End Function

#End Region

End Class
End Namespace
