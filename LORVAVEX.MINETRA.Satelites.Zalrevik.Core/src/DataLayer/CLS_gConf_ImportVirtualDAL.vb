' Reads and writes a configuration book that maps fields of an external origin table to the fields
' of a destination book, and builds and runs the T-SQL batch that imports those rows. Header rows
' (origin book, destination book, procedure name) and detail rows (origin field to destination
' field pairs) are read through SqlHelper into entity objects, saved through InsertinBook and
' UpdateinBook, and soft-deleted by negating NUM_DOC, which the `NUM_DOC > 0` filters on the reads
' then hide. InsertUpdategMaestra reads connection data from dbCONF_TRANSFVIRTUAL and joins SQL
' fragments from GetCamposOrigenInsertUpdate, GetUpdateCamposDetino, GetCamposDetino,
' GetCamposOrigenInsertUpdate2 and GetErroresFenreVik. Each of these reads the same detail rows
' through GetCamposDetalle, and their fragments name the temp table #IMP_V_GM, so they only work
' inside that batch. Most methods print a failure to the console and rethrow it as a new Exception
' whose message starts with the class and method name.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace DataLayer
Public Class CLS_gConf_ImportVirtualDAL
    ''' <summary>
    ''' Key of the book in the eBOOK layer: InsertinBook and UpdateinBook receive it, and the
    ''' constructor uses it to look up the real table names.
    ''' </summary>
    Public Const BookName As String = "gConf_ImportVirtual"
    ''' <summary>
    ''' Starts equal to BookName and is replaced by the resolved header table name when the
    ''' constructor finds a system connection string.
    ''' </summary>
    Public HeaderTableName As String = BookName
    ''' <summary>
    ''' Table of the mapping rows; each row carries the header's NUM_DOC plus one Origin_Field /
    ''' Destination_Field pair.
    ''' </summary>
    Public DetailTableName As String = "gConf_ImportVirtualDET"
    ''' <summary>
    ''' Destination field name that marks a mapping row as the status or error column: it is left
    ''' out of the destination column list and the UPDATE SET list, and it is what makes
    ''' GetErroresFenreVik emit SQL.
    ''' </summary>
    Public CampoErrores As String = "Errores"
    Private m_ConnectionString As String

    ''' <summary>
    ''' Used by the entity CRUD methods; the import-building methods and GetSimpleHelpTable use
    ''' PROCNASA.GLOBAL.CONFIG.SystemConnectionString directly instead.
    ''' </summary>
    Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(value As String)
            m_ConnectionString = value
        End Set
    End Property
    ''' <summary>
    ''' Only when the global config exists and holds a non-empty system connection string are the
    ''' connection and both table names set; otherwise ConnectionString stays Nothing and the table
    ''' names keep their defaults.
    ''' </summary>
    Public Sub New()
        If PROCNASA.GLOBAL.CONFIG Is Nothing = False Then
            If PROCNASA.GLOBAL.CONFIG.SystemConnectionString IsNot Nothing AndAlso PROCNASA.GLOBAL.CONFIG.SystemConnectionString.Length > 0 Then
                ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                ' The header name comes from a CLS_MAESTRA instance and the detail name from the
                ' module-level GetDetailTableName, both keyed by BookName.
                Dim _Maestra As New MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
                HeaderTableName = _Maestra.GetHeaderTableName(BookName)
                DetailTableName = MINETRA.CoreFoundation.eBOOK.DataLayer.GetDetailTableName(BookName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns every live header row, or Nothing rather than an empty table when there are none, so
    ''' callers must test for Nothing.
    ''' </summary>
    Public Function GetEntityObject() As DataTable
        Try
            ' `NUM_DOC > 0` hides headers that Delete has soft-deleted by making their number
            ' negative.
            Dim _sSQL As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0", HeaderTableName)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(_sSQL, ConnectionString)
            If dt Is Nothing = False AndAlso dt.Rows.Count > 0 Then
                Return dt
            End If
            Return Nothing
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetEntityObject: {0}", ex.Message)

            Console.WriteLine(_Message)
            ' The new Exception carries only the prefixed message; the original exception type and
            ' stack are not passed on, so callers see a plain Exception.
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Maps one header row onto a new entity; a DBNull column leaves that property at its default,
    ''' and a row missing any of the six named columns makes the indexer throw, which is wrapped
    ''' like any other error.
    ''' </summary>
    Public Function GetEntityObject(Row As DataRow) As CLS_gConf_ImportVirtualInfo
        Try
            If Row Is Nothing Then
                ' A Nothing row is rejected here, so the later Nothing test never triggers.
                Throw New Exception("No recibí los datos para llenar el objeto entidad.")
            End If
            ' Assigning to the function name sets the return value that the With block below fills
            ' in.
            GetEntityObject = New CLS_gConf_ImportVirtualInfo

            If Row Is Nothing Then Exit Function

            With GetEntityObject
                ' Num_Doc becomes the entity Id, the same number the Id overloads and Update use
                ' to find the record.
                If IsDBNull(Row("Num_Doc")) = False Then .Id = Row("Num_Doc")
                If IsDBNull(Row("Destination_Book")) = False Then .Destination_Book = Row("Destination_Book")
                If IsDBNull(Row("Book_ID_Destino")) = False Then .Book_ID_Destino = Row("Book_ID_Destino")
                If IsDBNull(Row("Origin_Book")) = False Then .Origin_Book = Row("Origin_Book")
                If IsDBNull(Row("Book_ID_Origin")) = False Then .Book_ID_Origin = Row("Book_ID_Origin")
                If IsDBNull(Row("Procedure_Name")) = False Then .Procedure_Name = Row("Procedure_Name")
            End With

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetEntityObject: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Loads one header and its mapping rows. When no live header matches, the result is still a
    ''' non-null, default-filled entity, but Detalle is loaded by the same Id anyway; for example Id
    ''' 0 or a negative Id matches nothing because of `NUM_DOC &gt; 0`, giving an empty entity with
    ''' an empty list.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_gConf_ImportVirtualInfo
        Try
            ' Id is an Integer, so formatting it straight into the text cannot break the
            ' statement.
            Dim _sSQL As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC = {1} AND NUM_DOC > 0", HeaderTableName, Id)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(_sSQL, ConnectionString)
            GetEntityObject = New CLS_gConf_ImportVirtualInfo
            If dt Is Nothing = False AndAlso dt.Rows.Count > 0 Then
                ' Only the first row is used; NUM_DOC is expected to identify a single header.
                GetEntityObject = GetEntityObject(dt.Rows(0))
            End If

            GetEntityObject.Detalle = New List(Of CLS_gConf_ImportVirtualDETInfo)
            ' GetEntityObjectDET(Id) returns an empty list rather than Nothing, so Detalle is
            ' never left Nothing here.
            GetEntityObject.Detalle = GetEntityObjectDET(Id)

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetEntityObject: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Maps one mapping row; its NUM_DOC is the parent header's number, so every detail entity of
    ''' one header ends up with the same Id, not a per-row key.
    ''' </summary>
    Public Function GetEntityObjectDET(Row As DataRow) As CLS_gConf_ImportVirtualDETInfo
        Try
            If Row Is Nothing Then
                Throw New Exception("No recibí los datos para llenar el objeto entidad.")
            End If
            GetEntityObjectDET = New CLS_gConf_ImportVirtualDETInfo

            If Row Is Nothing Then Exit Function

            With GetEntityObjectDET

                If IsDBNull(Row("NUM_DOC")) = False Then .Id = Row("NUM_DOC")
                If IsDBNull(Row("Destination_Field")) = False Then .Destination_Field = Row("Destination_Field")
                If IsDBNull(Row("Origin_Field")) = False Then .Origin_Field = Row("Origin_Field")

            End With

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetEntityObject: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Returns one entity per live mapping row of header Id, or an empty list when there are none.
    ''' </summary>
    Public Function GetEntityObjectDET(ByVal Id As Integer) As List(Of CLS_gConf_ImportVirtualDETInfo)
        Try
            Dim _sSQL As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC = {1} AND NUM_DOC > 0", DetailTableName, Id)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(_sSQL, ConnectionString)
            ' This initial instance is overwritten on each pass; every list element is a fresh
            ' object built by the row overload.
            Dim _CLS_gConf_ImportVirtualDETInfo As New CLS_gConf_ImportVirtualDETInfo
            Dim _List As New List(Of CLS_gConf_ImportVirtualDETInfo)
            If dt Is Nothing = False AndAlso dt.Rows.Count > 0 Then
                For Each Det As DataRow In dt.Rows
                    _CLS_gConf_ImportVirtualDETInfo = GetEntityObjectDET(Det)
                    _List.Add(_CLS_gConf_ImportVirtualDETInfo)
                Next
            End If
            Return _List
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetEntityObject: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Same rows as the list overload but handed back as the raw DataTable, or Nothing when empty.
    ''' </summary>
    Public Function GetEntityObjectDETTable(ByVal Id As Integer) As DataTable
        Try
            Dim _sSQL As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 and NUM_DOC={1}", DetailTableName, Id)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(_sSQL, ConnectionString)

            If dt Is Nothing = False AndAlso dt.Rows.Count > 0 Then
                Return dt
            End If
            Return Nothing

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetEntityObjectDET: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when no live header already uses the procedure name, False when one does. A
    ''' record being edited is not excluded, so it finds itself. Nothing is treated as an empty
    ''' string and single quotes are doubled so the name stays inside the SQL literal.
    ''' </summary>
    Public Function ValidarNombreExistente(ProcedureName As String) As Boolean
        Try
            Dim _sSQL As String = String.Format("SELECT * FROM {0} WHERE Procedure_name = '{1}' AND NUM_DOC > 0", HeaderTableName, If(ProcedureName, String.Empty).Replace("'", "''"))
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(_sSQL, ConnectionString)

            If dt Is Nothing = False AndAlso dt.Rows.Count > 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.ValidarNombreExistente: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Flattens the entity into field/value lists for InsertinBook: one list for the header and one
    ''' inner list per Detalle row, in Detalle order. Detalle must not be Nothing, because the For
    ''' Each over it would throw.
    ''' </summary>
    Public Function Insert(gConf_ImportVirtualInfo As CLS_gConf_ImportVirtualInfo) As Integer
        Try
            If gConf_ImportVirtualInfo Is Nothing = False Then
                With gConf_ImportVirtualInfo
                End With
                Dim _FieldValues As New List(Of CLS_FieldValues)
                With gConf_ImportVirtualInfo
                    _FieldValues.Add(New CLS_FieldValues("Destination_Book", .Destination_Book))
                    ' Book ids are tagged as Double so the book layer treats them as numbers;
                    ' fields passed without a type are left to CLS_FieldValues' default.
                    _FieldValues.Add(New CLS_FieldValues("Book_ID_Destino", .Book_ID_Destino, ModEnums.FieldType.Double))
                    _FieldValues.Add(New CLS_FieldValues("Origin_Book", .Origin_Book))
                    _FieldValues.Add(New CLS_FieldValues("Book_ID_Origin", .Book_ID_Origin, ModEnums.FieldType.Double))
                    _FieldValues.Add(New CLS_FieldValues("Procedure_Name", .Procedure_Name))
                End With

                Dim _FieldValuesDET As New List(Of List(Of CLS_FieldValues))
                Dim _FieldValues2 As List(Of CLS_FieldValues)

                ' Each detail row contributes only its two field names; NUM_DOC linking it to the
                ' header is left to InsertinBook.
                For Each Row As CLS_gConf_ImportVirtualDETInfo In gConf_ImportVirtualInfo.Detalle
                    _FieldValues2 = New List(Of CLS_FieldValues)

                    With Row
                        _FieldValues2.Add(New CLS_FieldValues("Destination_Field", .Destination_Field))
                        _FieldValues2.Add(New CLS_FieldValues("Origin_Field", .Origin_Field))
                    End With
                    _FieldValuesDET.Add(_FieldValues2)
                Next
                ' The book key, not the table name, is passed, and the Integer result of
                ' InsertinBook is returned unchanged.
                Return InsertinBook(BookName, _FieldValues, _FieldValuesDET, ConnectionString)
            Else
                ' A Nothing entity is turned into an error, which the Catch below wraps again with
                ' the method prefix.
                Throw New Exception("No recibí el parámetro correcto.")
            End If

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.Insert: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Same flattening as Insert, but the entity's Id tells UpdateinBook which record to rewrite,
    ''' along with the full detail list.
    ''' </summary>
    Public Function Update(gConf_ImportVirtualInfo As CLS_gConf_ImportVirtualInfo) As Integer
        Try
            If gConf_ImportVirtualInfo Is Nothing = False Then
                With gConf_ImportVirtualInfo
                End With
                Dim _FieldValues As New List(Of CLS_FieldValues)
                With gConf_ImportVirtualInfo
                    _FieldValues.Add(New CLS_FieldValues("Destination_Book", .Destination_Book))
                    _FieldValues.Add(New CLS_FieldValues("Book_ID_Destino", .Book_ID_Destino, ModEnums.FieldType.Double))
                    _FieldValues.Add(New CLS_FieldValues("Origin_Book", .Origin_Book))
                    _FieldValues.Add(New CLS_FieldValues("Book_ID_Origin", .Book_ID_Origin, ModEnums.FieldType.Double))
                    _FieldValues.Add(New CLS_FieldValues("Procedure_Name", .Procedure_Name))
                End With
                Dim _FieldValuesDET As New List(Of List(Of CLS_FieldValues))
                Dim _FieldValues2 As List(Of CLS_FieldValues)

                ' Like Insert, Detalle must be a list, even an empty one.
                For Each Row As CLS_gConf_ImportVirtualDETInfo In gConf_ImportVirtualInfo.Detalle
                    _FieldValues2 = New List(Of CLS_FieldValues)

                    With Row
                        _FieldValues2.Add(New CLS_FieldValues("Destination_Field", .Destination_Field))
                        _FieldValues2.Add(New CLS_FieldValues("Origin_Field", .Origin_Field))
                    End With
                    _FieldValuesDET.Add(_FieldValues2)
                Next

                Return UpdateinBook(BookName, _FieldValues, _FieldValuesDET, gConf_ImportVirtualInfo.Id, ConnectionString)
            Else
                Throw New Exception("No recibí el parámetro correcto.")
            End If

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.Update: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    Public Function Delete(Id As Integer) As Integer
        Dim _Sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = {1}; SELECT @@RowCount ", HeaderTableName, Id)
        Return SqlHelper.ExecuteScalar(_Sql, ConnectionString)
    End Function
    ''' <summary>
    ''' Two-column list of live headers (number and procedure name) for pick lists.
    ''' </summary>
    Public Function GetSimpleHelpTable() As DataTable
        Try
            Dim _CommandText As String = String.Format("SELECT NUM_DOC, PROCEDURE_NAME FROM {0} where num_doc>0", HeaderTableName)

            Return SqlHelper.ExecuteDatatable(_CommandText, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetSimpleHelpTable: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Reads the origin table described by dbCONF_TRANSFVIRTUAL for the origin book, with each
    ''' mapped origin column aliased to its destination name. Returns Nothing when no connection row
    ''' exists. When several rows exist, each pass overwrites _SQL, so only the last row's query
    ''' runs.
    ''' </summary>
    Public Function GetBookOrigenDB(ByVal BookID_Origen As Integer, ByVal ID_Conf As Integer) As DataTable
        Try
            Dim _SQLConexion As String = String.Format("SELECT * FROM dbCONF_TRANSFVIRTUAL where UCVE_BLOQ={0}", BookID_Origen)
            Dim dbVirtual As DataTable = SqlHelper.ExecuteDatatable(_SQLConexion, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Dim _SQL As String = String.Empty
            Dim _SQLCampos As String = String.Empty

            If dbVirtual.Rows.Count > 0 Then
                ' The column list is built once, before the loop, and shared by every connection
                ' row.
                _SQLCampos = GetCamposOrigen(ID_Conf)
                For Each drDBV As DataRow In dbVirtual.Rows
                    ' Only the SQLServer provider value takes the four-part-name path; any other
                    ' value goes through OPENQUERY.
                    If drDBV("PROVEEDORBD") = MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_Conf_TransfVirtual.ProveedorBDV.SQLServer Then
                        Dim _UserServidor As String = drDBV("USERVIDOR").ToString.Trim
                        Dim _UDatabase As String = drDBV("UDATABASE").ToString.Trim
                        Dim _UtableSchema As String = drDBV("UTABLESCHEMA").ToString.Trim
                        Dim _Utable As String = drDBV("UTABLE").ToString.Trim

                        ' Builds server.database.schema.table with each part bracketed and any ']'
                        ' doubled so it stays inside its brackets; for example a table part of
                        ' `A]B` becomes `[A]]B]`.
                        _SQL = "SELECT " & _SQLCampos & "  FROM [" & _UserServidor.Replace("]", "]]") & "].[" & _UDatabase.Replace("]", "]]") & "].[" & _UtableSchema.Replace("]", "]]") & "].[" & _Utable.Replace("]", "]]") & "]"
                    Else 'ORACLE
                        Dim _UserServidor As String = drDBV("USERVIDOR").ToString.Trim
                        Dim _UDatabase As String = drDBV("UDATABASE").ToString.Trim
                        Dim _Utable As String = drDBV("UTABLE").ToString.Trim
                        Dim _Service_Name As String = drDBV("SERVICE_NAME").ToString()
                        Dim _Protocolo As String = drDBV("PROTOCOLO").ToString.Trim
                        Dim _Puerto As String = drDBV("PUERTO").ToString.Trim
                        Dim _uUsuario As String = drDBV("UUSUARIO").ToString.Trim
                        ' The linked server is named server & "-" & database, e.g. server ORA and
                        ' database PROD give [ORA-PROD]. Brackets are stripped from the column
                        ' list because the inner query runs on the remote side, so "[X] as [Y]"
                        ' becomes "X as Y", and single quotes are doubled because the inner query
                        ' sits in a string literal.
                        _SQL = "SELECT * FROM OPENQUERY([" & (_UserServidor & "-" & _UDatabase).Replace("]", "]]") & "],'" & ("SELECT " & _SQLCampos.Replace("[", "").Replace("]", "") & " FROM " & _uUsuario & "." & _Utable).Replace("'", "''") & "')"

                    End If
                Next

                ' Runs on the system connection, where the linked server or four-part name must
                ' resolve.
                Dim dt = SqlHelper.ExecuteDatatable(_SQL, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                Return dt
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetSimpleHelpTable: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Builds "[origin] as [destination]" for every mapping row of config ID. Two rows, TOT to
    ''' Total and UID to UUID, give "[TOT] as [Total],[UID] as [UUID]". The ']' doubling done by
    ''' GetCamposDetalle keeps each name inside its brackets.
    ''' </summary>
    Public Function GetCamposOrigen(ID As Integer) As String
        Try
            GetCamposOrigen = String.Empty
            Dim dt = GetCamposDetalle(ID)
            For Each dr As DataRow In dt.Rows
                GetCamposOrigen = GetCamposOrigen & "[" & dr("Origin_Field").ToString & "] as [" & dr("Destination_Field").ToString & "],"
            Next
            ' Mid is 1-based, so taking Length - 1 characters drops the trailing comma; with no
            ' mapping rows the string is empty, the length is -1, and Mid throws, which is then
            ' wrapped.
            GetCamposOrigen = Mid(GetCamposOrigen, 1, GetCamposOrigen.Length - 1)
            Return GetCamposOrigen
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetCamposOrigen: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Imports the origin book's external rows into the destination book's header table in one
    ''' batch: it copies the remote rows into #IMP_V_GM, updates rows that already exist, inserts
    ''' the rest, numbers the new rows, advances the book's folio and logs status rows. It returns
    ''' True once the batch has run and False when no connection row exists for the origin book.
    ''' </summary>
    Public Function InsertUpdategMaestra(ByVal BookID_Origen As Integer, ByVal ID_Conf As Integer, ByVal BookidDestino As Integer) As Boolean
        Try
            Dim _insert As String = String.Empty
            Dim _CamposNotInsertUpdate As String = String.Empty
            ' Same connection lookup as GetBookOrigenDB; the loop below keeps only the last row's
            ' values.
            Dim _SQLConexion As String = String.Format("SELECT * FROM dbCONF_TRANSFVIRTUAL where UCVE_BLOQ={0}", BookID_Origen)
            Dim dbVirtual As DataTable = SqlHelper.ExecuteDatatable(_SQLConexion, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            Dim _sSQLUpdate As String = String.Empty
            Dim _sSQLInsert As String = String.Empty
            Dim _Campos As String = String.Empty
            Dim _UserServidor, _UDatabase, _UtableSchema, _Utable As String
            Dim _Service_Name As String
            Dim _Protocolo As String
            Dim _Puerto As String
            Dim _uUsuario As String
            Dim _ProveedorBD As Integer

            Dim ObjCLS_MAESTRA As New MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            ' The integer overload resolves the header table of the destination book by its id.
            Dim HeaderTable As String = ObjCLS_MAESTRA.GetHeaderTableName(BookidDestino)
            Dim HeaderTableOBSERVACIONES As String = ObjCLS_MAESTRA.GetHeaderTableName("gMaestraObservaciones")

            If dbVirtual.Rows.Count > 0 Then

                For Each drDBV As DataRow In dbVirtual.Rows
                    If drDBV("PROVEEDORBD") = MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_Conf_TransfVirtual.ProveedorBDV.SQLServer Then
                        _UserServidor = drDBV("USERVIDOR").ToString.Trim
                        _UDatabase = drDBV("UDATABASE").ToString.Trim
                        _UtableSchema = drDBV("UTABLESCHEMA").ToString.Trim
                        _Utable = drDBV("UTABLE").ToString.Trim
                        _ProveedorBD = CInt(drDBV("PROVEEDORBD"))

                    Else 'ORACLE
                        _UserServidor = drDBV("USERVIDOR").ToString.Trim
                        _UDatabase = drDBV("UDATABASE").ToString.Trim
                        _Utable = drDBV("UTABLE").ToString.Trim
                        _Service_Name = drDBV("SERVICE_NAME").ToString()
                        _Protocolo = drDBV("PROTOCOLO").ToString.Trim
                        _Puerto = drDBV("PUERTO").ToString.Trim
                        _uUsuario = drDBV("UUSUARIO").ToString.Trim
                        _ProveedorBD = CInt(drDBV("PROVEEDORBD"))

                    End If
                Next

                ' Plain bracketed origin column names, which give both the shape of #IMP_V_GM and
                ' the columns fetched from the source.
                _Campos = GetCamposOrigenInsertUpdate(ID_Conf)


                ' @primeraAct holds the destination's row count before the import, @Actualizados
                ' the number of rows inserted, and @SegActualizados the count used by the
                ' status-row fragment from GetErroresFenreVik.
                _insert = "DECLARE @primeraAct int" & vbNewLine
                _insert = _insert & "DECLARE @Actualizados int" & vbNewLine
                _insert = _insert & "Declare @SegActualizados int" & vbNewLine

                ' This count goes to dbENC plus the destination id, e.g. dbENC45 for book 45,
                ' rather than through HeaderTable.
                _insert = _insert & String.Format("SELECT @primeraAct = COUNT(UUID) FROM dbENC{0}", BookidDestino) & vbNewLine
                ' The `1>2` filter is never true, so SELECT INTO creates an empty #IMP_V_GM with
                ' the columns and types of the origin book's dbENCV table; that table must have
                ' every mapped origin column.
                _insert = _insert & String.Format("SELECT {0} into #IMP_V_GM from dbENCV{1} where 1>2", _Campos, BookID_Origen) & vbNewLine
                ' INSERT with no column list, so the SELECT that follows must return the columns
                ' in the same order as _Campos.
                _insert = _insert & "INSERT #IMP_V_GM " & vbNewLine

                ' Provider value 1 takes the OPENQUERY path; any other value takes the four-part
                ' name, whose schema variable is filled only when the loop saw the SQLServer
                ' provider.
                If _ProveedorBD = 1 Then
                    _insert = _insert & "SELECT * FROM OPENQUERY([" & (_UserServidor & "-" & _UDatabase).Replace("]", "]]") & "],'" & ("SELECT " & _Campos.Replace("[", "").Replace("]", "") & " FROM " & _uUsuario & "." & _Utable).Replace("'", "''") & "')" & vbNewLine
                Else
                    _insert = _insert & "SELECT " & _Campos & " FROM [" & _UserServidor.Replace("]", "]]") & "].[" & _UDatabase.Replace("]", "]]") & "].[" & _UtableSchema.Replace("]", "]]") & "].[" & _Utable.Replace("]", "]]") & "]" & vbNewLine
                End If


                ' When the destination already had rows, matching rows are updated before new ones
                ' are inserted; on an empty destination only the insert runs.
                _insert = _insert & "IF (@primeraAct>0) BEGIN" & vbNewLine
                _insert = _insert & String.Format("    UPDATE {0} ", HeaderTable) & vbNewLine
                ' GetUpdateCamposDetino supplies the SET list plus the FROM/JOIN that matches
                ' #IMP_V_GM rows to existing rows through the UUID mapping.
                _insert = _insert & String.Format("    {0} ", GetUpdateCamposDetino(ID_Conf, HeaderTable)) & vbNewLine
                ' The column list from GetCamposDetino and the value list from
                ' GetCamposOrigenInsertUpdate2 must match in count and order, since INSERT pairs
                ' them by position.
                _insert = _insert & String.Format("    INSERT {0} ({1})  ", HeaderTable, GetCamposDetino(ID_Conf)) & vbNewLine
                ' Only rows whose UUID is not yet in the header table are inserted, so rows that
                ' were just updated are not added a second time.
                _insert = _insert & String.Format("    SELECT {0} FROM #IMP_V_GM V where V.UUID not in  (select UUID from {1})", GetCamposOrigenInsertUpdate2(ID_Conf), HeaderTable) & vbNewLine
                ' Read right after the INSERT, before any other statement resets @@RowCount.
                _insert = _insert & "    SET @Actualizados = @@RowCount" & vbNewLine
                ' Only rows whose NUM_DOC is neither CVE_ENC nor its negative, that is the rows just
                ' inserted, get NUM_DOC = CVE_ENC, the destination book id and the current login.
                ' The login has its quotes doubled because it sits inside a literal.
                _insert = _insert & String.Format("    UPDATE {0} Set NUM_DOC = CVE_ENC, CVE_BLOQ ={1},USUARIO ='{2}' WHERE ISNULL(NUM_DOC, 0) NOT IN (CVE_ENC, -CVE_ENC) ", HeaderTable, BookidDestino, PROCNASA.GLOBAL.gUsuario.Login.Replace("'", "''")) & vbNewLine
                ' In this branch the folio grows by the number inserted, e.g. FOL_ACT 100 plus 7
                ' new rows gives 107.
                _insert = _insert & String.Format("    UPDATE dbCONF_BLOQ SET FOL_ACT = (FOL_ACT+ @Actualizados) WHERE CVE_BLOQ = {0}", BookidDestino) & vbNewLine
                _insert = _insert & ""
                ' Empty when no mapping row targets CampoErrores; otherwise it logs status rows
                ' and uses @SegActualizados declared above.
                _insert = _insert & GetErroresFenreVik(ID_Conf)
                _insert = _insert & ""
                ' Branch for an empty destination: insert only, no update step.
                _insert = _insert & "END ELSE BEGIN" & vbNewLine
                _insert = _insert & String.Format("    INSERT {0} ({1})  ", HeaderTable, GetCamposDetino(ID_Conf)) & vbNewLine
                ' Checks UUIDs against dbENC plus the destination id instead of HeaderTable.
                _insert = _insert & String.Format("    SELECT {0} FROM #IMP_V_GM V where V.UUID not in  (select UUID from dbENC{1})", GetCamposOrigenInsertUpdate2(ID_Conf), BookidDestino) & vbNewLine
                _insert = _insert & "    SET @Actualizados = @@RowCount" & vbNewLine
                _insert = _insert & String.Format("    UPDATE {0} Set NUM_DOC = CVE_ENC, CVE_BLOQ ={1},USUARIO ='{2}' WHERE ISNULL(NUM_DOC, 0) NOT IN (CVE_ENC, -CVE_ENC) ", HeaderTable, BookidDestino, PROCNASA.GLOBAL.gUsuario.Login.Replace("'", "''")) & vbNewLine
                ' Here the folio is set to the inserted count instead of added to, e.g. 7 new rows
                ' leave FOL_ACT at 7.
                _insert = _insert & String.Format("    UPDATE dbCONF_BLOQ SET FOL_ACT =  @Actualizados WHERE CVE_BLOQ = {0}", BookidDestino) & vbNewLine
                _insert = _insert & ""
                _insert = _insert & GetErroresFenreVik(ID_Conf)
                _insert = _insert & ""
                _insert = _insert & "END" & vbNewLine
                ' Dropped at the end so the temp table does not stay in the session.
                _insert = _insert & "DROP TABLE #IMP_V_GM" & vbNewLine
                ' The whole script goes to the server as one ExecuteNonQuery call, and True is
                ' returned whatever the number of rows affected.
                SqlHelper.ExecuteNonQuery(_insert, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                Return True

            Else
                Return False
            End If

        Catch ex As Exception
            ' Unlike the other methods, this one does not print the message to the console before
            ' rethrowing.
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.InsertUpdategMaestra: {0}", ex.Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Lists every mapped origin column, the Errores row included, so #IMP_V_GM gets the status
    ''' column that GetErroresFenreVik reads. Rows UID and TOT give " [UID], [TOT]"; the leading
    ''' spaces do no harm inside SQL.
    ''' </summary>
    Public Function GetCamposOrigenInsertUpdate(ID As Integer) As String
        Try
            GetCamposOrigenInsertUpdate = String.Empty
            Dim _CamposMaestra As CLS_gMaestraInfo.FieldNames = New CLS_gMaestraInfo.FieldNames()
            Dim dt = GetCamposDetalle(ID)
            Dim _CampoFecha As String = String.Empty
            For Each dr As DataRow In dt.Rows
                GetCamposOrigenInsertUpdate = GetCamposOrigenInsertUpdate & " [" & dr("Origin_Field").ToString & "],"
            Next
            ' Drops the trailing comma; with no mapping rows Mid gets length -1 and throws.
            GetCamposOrigenInsertUpdate = Mid(GetCamposOrigenInsertUpdate, 1, GetCamposOrigenInsertUpdate.Length - 1)
            Return GetCamposOrigenInsertUpdate
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetCamposOrigenInsertUpdate: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the value expressions, read from #IMP_V_GM aliased V, that feed the INSERT in
    ''' InsertUpdategMaestra. The loop emits one expression per mapping row in the order
    ''' GetCamposDetino lists the columns, then adds year, month, grouping and cancel values for any
    ''' that are unmapped, in the same order GetCamposDetino appends them. A destination matching
    ''' none of the tested names, like Errores, adds nothing, so the two lists line up only when
    ''' every mapped destination is one of the names tested here or Errores.
    ''' </summary>
    Public Function GetCamposOrigenInsertUpdate2(ID As Integer) As String
        Try
            GetCamposOrigenInsertUpdate2 = String.Empty
            Dim dr As DataRow()
            Dim _Configuacion As New CLS_GeneralConfigInfo
            Dim _GConfigBAL As New CLS_GeneralConfigBAL
            Dim _CamposEspeciales As New CLS_gMaestraInfo.FieldNames
            Dim CampoAño, CampoMes As String
            Dim tipofecha As String = String.Empty
            Dim _Book As MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            Dim _HeaderTableAgrupaciones As String

            ' The general config decides which date column drives the derived year and month.
            _Configuacion = _GConfigBAL.GetGeneralConfig
            Dim CampoFecha As String = String.Empty
            _Book = New MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            _HeaderTableAgrupaciones = _Book.GetHeaderTableName("gAgrupaciones")
            Dim dt2 = GetCamposDetalle(ID)

            dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.Año))
            If dr.Length > 0 Then
                CampoAño = dr(0)("Origin_Field")
            Else
                CampoAño = String.Empty
            End If

            dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.Mes))
            If dr.Length > 0 Then
                CampoMes = dr(0)("Origin_Field")
            Else
                CampoMes = String.Empty
            End If

            ' Requires a mapping row for the chosen date field; without one dr(0) throws, and the
            ' error is wrapped.
            If _Configuacion.TipoFecha = "Fecha de Timbrado" Then
                dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.FechaTimbrado))
                tipofecha = dr(0)("Origin_Field")
            Else
                dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.FechaFacturacion))
                tipofecha = dr(0)("Origin_Field")
            End If

            For Each drCampos As DataRow In dt2.Rows

                If drCampos("Destination_Field").ToString = _CamposEspeciales.Origen Then
                    ' Origin text is normalized: PROVEEDOR and ACREEDOR become 'Proveedores',
                    ' CLIENTE becomes 'Clientes', and any other value passes through.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & "CASE WHEN V.[" & drCampos("Origin_Field").ToString & "]='PROVEEDOR' THEN  'Proveedores' WHEN V.[" & drCampos("Origin_Field").ToString & "] ='CLIENTE' THEN 'Clientes' WHEN V.[" & drCampos("Origin_Field").ToString & "] ='ACREEDOR' THEN 'Proveedores' ELSE V.[" & drCampos("Origin_Field").ToString & "] END,"
                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.TipoComprobante Then
                    ' Voucher letters I, E, P and T become ingreso, egreso, pago and traslado;
                    ' with no ELSE any other letter yields NULL.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & "CASE WHEN V.[" & drCampos("Origin_Field").ToString & "]='I' THEN  'ingreso' WHEN V.[" & drCampos("Origin_Field").ToString & "] ='E' THEN 'egreso' WHEN V.[" & drCampos("Origin_Field").ToString & "] ='P' THEN 'pago' WHEN V.[" & drCampos("Origin_Field").ToString & "]='T' then 'traslado' END,"
                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.FechaCambioEstatus Or drCampos("Destination_Field").ToString = _CamposEspeciales.FechaCancelacion Or drCampos("Destination_Field").ToString = _CamposEspeciales.FechaUltSAT Or drCampos("Destination_Field").ToString = _CamposEspeciales.FechaFacturacion Or drCampos("Destination_Field").ToString = _CamposEspeciales.FechaGeneracionPoliza Or drCampos("Destination_Field").ToString = _CamposEspeciales.FechaIniSAT Or drCampos("Destination_Field").ToString = _CamposEspeciales.FechaPago Or drCampos("Destination_Field").ToString = _CamposEspeciales.FechaTimbrado Then
                    ' Style 120 gives 'yyyy-mm-dd hh:mi:ss', which VARCHAR(19) holds exactly.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & "CONVERT(VARCHAR(19), V.[" & drCampos("Origin_Field").ToString & "], 120),"
                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.Iva Or drCampos("Destination_Field").ToString = _CamposEspeciales.Subtotal Or drCampos("Destination_Field").ToString = _CamposEspeciales.Total Or drCampos("Destination_Field").ToString = _CamposEspeciales.TipoDeCambio Or drCampos("Destination_Field").ToString = _CamposEspeciales.Descuento Or drCampos("Destination_Field").ToString = _CamposEspeciales.ISHImporte Or drCampos("Destination_Field").ToString = _CamposEspeciales.ISHPorcentaje Or drCampos("Destination_Field").ToString = _CamposEspeciales.MontoPago Or drCampos("Destination_Field").ToString = _CamposEspeciales.PolizaGenerada Or drCampos("Destination_Field").ToString = _CamposEspeciales.IdPDF Or drCampos("Destination_Field").ToString = _CamposEspeciales.Año Or drCampos("Destination_Field").ToString = _CamposEspeciales.IsValid Or drCampos("Destination_Field").ToString = _CamposEspeciales.CanceladoContabilizado Or drCampos("Destination_Field").ToString = _CamposEspeciales.Sucursal Then
                    ' Numeric destinations get 0 in place of NULL; Año is in this list, so a
                    ' mapped year is copied this way.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & "ISNULL(V.[" & drCampos("Origin_Field").ToString & "],0),"
                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.Folio Or drCampos("Destination_Field").ToString = _CamposEspeciales.RFCEmisor Or drCampos("Destination_Field").ToString = _CamposEspeciales.RazonSocialEmisor Or drCampos("Destination_Field").ToString = _CamposEspeciales.RFCReceptor Or drCampos("Destination_Field").ToString = _CamposEspeciales.RazonSocialReceptor Or drCampos("Destination_Field").ToString = _CamposEspeciales.Serie Or drCampos("Destination_Field").ToString = _CamposEspeciales.uuid Or drCampos("Destination_Field").ToString = _CamposEspeciales.XML Or drCampos("Destination_Field").ToString = _CamposEspeciales.Mes Or drCampos("Destination_Field").ToString = _CamposEspeciales.Moneda Or drCampos("Destination_Field").ToString = _CamposEspeciales.Informacion Or drCampos("Destination_Field").ToString = _CamposEspeciales.ClaveNomina Or drCampos("Destination_Field").ToString = _CamposEspeciales.TipoNomina Or drCampos("Destination_Field").ToString = _CamposEspeciales.PeriodicidadPago Or drCampos("Destination_Field").ToString = _CamposEspeciales.AcuseCancelado Or drCampos("Destination_Field").ToString = _CamposEspeciales.Version Or drCampos("Destination_Field").ToString = _CamposEspeciales.FormaDePago Or drCampos("Destination_Field").ToString = _CamposEspeciales.MetodoDePago Or drCampos("Destination_Field").ToString = _CamposEspeciales.TipoNomina Or drCampos("Destination_Field").ToString = _CamposEspeciales.EstatusSAT _
                    Or drCampos("Destination_Field").ToString = _CamposEspeciales.LugarExpedicion Then
                    ' Text destinations are copied as they are, NULL included.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & "V.[" & drCampos("Origin_Field").ToString & "],"
                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.Año Then
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" YEAR(CONVERT(VARCHAR(19), V.[{0}], 120)),", tipofecha)
                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.Mes Then
                    ' Turns the month of the chosen date column into a Spanish name, e.g. month 3
                    ' gives 'Marzo'; the first test reads the column without CONVERT and the
                    ' others convert it first.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" CASE WHEN MONTH (V.[{1}])=1 THEN 'Enero' ", _CamposEspeciales.Mes, tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=2 THEN 'Febrero' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=3 THEN 'Marzo' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=4 THEN 'Abril' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=5 THEN 'Mayo' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=6 THEN 'Junio' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=7 THEN 'Julio' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=8 THEN 'Agosto' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=9 THEN 'Septiembre' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=10 THEN 'Octubre' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=11 THEN 'Noviembre' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=12 THEN 'Diciembre' ", tipofecha)
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & " END,"
                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.AgrupacionId Then

                    ' Picks one grouping number from the gAgrupaciones header table for the row's
                    ' normalized origin and voucher type among groups named 'Sin clasificar'. With
                    ' no ORDER BY, TOP 1 returns any match, and no match gives NULL. Both the
                    ' Origen and TipoComprobante mappings must exist, or dr(0) throws.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" (SELECT TOP 1 NUM_DOC from {1} WHERE ORIGEN=CASE ", _CamposEspeciales.AgrupacionId, _HeaderTableAgrupaciones)

                    dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.Origen))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'PROVEEDOR' THEN 'Proveedores' ", dr(0)("Origin_Field"))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'CLIENTE'   THEN 'Clientes' ", dr(0)("Origin_Field"))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'ACREEDOR'  THEN 'Proveedores' ", dr(0)("Origin_Field"))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" END ") & vbNewLine
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" AND TipoComprobante=CASE ")

                    dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.TipoComprobante))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'I' THEN 'ingreso' ", dr(0)("Origin_Field"))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'E' THEN 'egreso' ", dr(0)("Origin_Field"))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'P' THEN 'pago' ", dr(0)("Origin_Field"))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'T' THEN 'traslado' ", dr(0)("Origin_Field"))
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" END AND Nombre ='Sin clasificar'),")

                ElseIf drCampos("Destination_Field").ToString = _CamposEspeciales.Cancelado Then
                    ' Status text becomes a flag: CANCELADO gives 1, and VIGENTE or anything else
                    ' gives 0.
                    GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" CASE WHEN V.[{0}]='VIGENTE' THEN 0 WHEN V.[{0}]='CANCELADO' THEN 1 ELSE 0 END,", drCampos("Origin_Field"))
                End If
            Next

            ' Year is derived from the chosen date column when the configuration does not map it.
            dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.Año))
            If dr.Length = 0 Then
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" YEAR(CONVERT(VARCHAR(19), V.[{0}], 120)),", tipofecha)
            End If
            ' Month name is derived the same way when Mes is unmapped.
            dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.Mes))
            If dr.Length = 0 Then
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" CASE WHEN MONTH (V.[{1}])=1 THEN 'Enero' ", _CamposEspeciales.Mes, tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=2 THEN 'Febrero' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=3 THEN 'Marzo' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=4 THEN 'Abril' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=5 THEN 'Mayo' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=6 THEN 'Junio' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=7 THEN 'Julio' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=8 THEN 'Agosto' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=9 THEN 'Septiembre' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=10 THEN 'Octubre' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=11 THEN 'Noviembre' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),V.[{0}], 120))=12 THEN 'Diciembre' ", tipofecha)
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & " END,"
            End If

            ' Grouping is looked up even when not mapped, so Origen and TipoComprobante mappings
            ' are needed in any case.
            dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.AgrupacionId))
            If dr.Length = 0 Then
                dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.Origen))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" (SELECT TOP 1 NUM_DOC from {1} WHERE ORIGEN=CASE ", _CamposEspeciales.AgrupacionId, _HeaderTableAgrupaciones)

                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'PROVEEDOR' THEN 'Proveedores' ", dr(0)("Origin_Field"))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'CLIENTE'   THEN 'Clientes' ", dr(0)("Origin_Field"))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'ACREEDOR'  THEN 'Proveedores' ", dr(0)("Origin_Field"))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" END")
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" AND TipoComprobante=CASE")

                dr = dt2.Select(String.Format("Destination_Field='{0}' ", _CamposEspeciales.TipoComprobante))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'I' THEN 'ingreso' ", dr(0)("Origin_Field"))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'E' THEN 'egreso' ", dr(0)("Origin_Field"))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'P' THEN 'pago' ", dr(0)("Origin_Field"))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("	WHEN V.[{0}] = 'T' THEN 'traslado' ", dr(0)("Origin_Field"))
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format(" END AND Nombre ='Sin clasificar'),")
            End If
            ' Unmapped cancel flag defaults to 0, matching the Cancelado column GetCamposDetino
            ' appends last.
            dr = dt2.Select(String.Format("Destination_Field='{0}'", _CamposEspeciales.Cancelado))
            If dr.Length = 0 Then
                GetCamposOrigenInsertUpdate2 = GetCamposOrigenInsertUpdate2 & String.Format("0,")
            End If
            ' Drops the trailing comma; at least one expression is always added when Cancelado is
            ' unmapped, so the string is only empty if the loop and tail added nothing.
            GetCamposOrigenInsertUpdate2 = Mid(GetCamposOrigenInsertUpdate2, 1, GetCamposOrigenInsertUpdate2.Length - 1)

            Return GetCamposOrigenInsertUpdate2
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetCamposOrigenInsertUpdate: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Builds the rest of the UPDATE that InsertUpdategMaestra starts with "UPDATE table": a SET
    ''' list from #IMP_V_GM aliased BV, audit columns, then FROM BookDestino GM joined to BV on the
    ''' UUID mapping. The UUID row is used only as the join key and is not assigned, and the Errores
    ''' row is skipped.
    ''' </summary>
    Public Function GetUpdateCamposDetino(ID As Integer, BookDestino As String) As String
        Try
            Dim _CamposMaestra As CLS_gMaestraInfo.FieldNames = New CLS_gMaestraInfo.FieldNames()
            GetUpdateCamposDetino = String.Empty
            Dim dt = GetCamposDetalle(ID)
            Dim _GeneralConfigDal As CLS_GeneralConfigInfo = New CLS_GeneralConfigInfo
            Dim _GeneralConfigBal As CLS_GeneralConfigBAL = New CLS_GeneralConfigBAL

            Dim _CampoFecha As String = String.Empty
            Dim _Campo1 As String = String.Empty
            Dim _Campo2 As String = String.Empty
            Dim _Book As New MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            Dim _HeaderTableAgrupaciones As String

            _HeaderTableAgrupaciones = _Book.GetHeaderTableName("gAgrupaciones")
            _GeneralConfigDal = _GeneralConfigBal.GetGeneralConfig

            ' Same date-column choice as the insert list; the chosen date field must be mapped or
            ' drc(0) throws.
            If _GeneralConfigDal.TipoFecha = "Fecha de Timbrado" Then
                Dim drc() As DataRow
                drc = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.FechaTimbrado))
                _CampoFecha = drc(0)("Origin_Field")
            Else
                Dim drc() As DataRow
                drc = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.FechaFacturacion))
                _CampoFecha = drc(0)("Origin_Field")
            End If

            GetUpdateCamposDetino = GetUpdateCamposDetino & "SET "
            For Each dr As DataRow In dt.Rows
                ' The UUID mapping is remembered for the join; without one the join would name
                ' empty brackets.
                If dr("Destination_Field").ToString = _CamposMaestra.uuid Then
                    _Campo1 = dr("Destination_Field").ToString
                    _Campo2 = dr("Origin_Field").ToString
                ElseIf dr("Destination_Field").ToString = CampoErrores Then
                Else
                    If dr("Destination_Field").ToString = _CamposMaestra.FechaCambioEstatus Or dr("Destination_Field").ToString = _CamposMaestra.FechaCancelacion Or dr("Destination_Field").ToString = _CamposMaestra.FechaUltSAT Or dr("Destination_Field").ToString = _CamposMaestra.FechaFacturacion Or dr("Destination_Field").ToString = _CamposMaestra.FechaGeneracionPoliza Or dr("Destination_Field").ToString = _CamposMaestra.FechaIniSAT Or dr("Destination_Field").ToString = _CamposMaestra.FechaPago Or dr("Destination_Field").ToString = _CamposMaestra.FechaTimbrado Then
                        ' Date destinations are stored as style-120 text, as in the insert list.
                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]= CONVERT(VARCHAR(19),  BV.[{1}], 120),", dr("Destination_Field").ToString, dr("Origin_Field").ToString)
                    Else
                        If dr("Destination_Field").ToString = _CamposMaestra.Origen Then
                            ' Same origin normalization as the insert list, now reading BV.
                            GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("  [{0}]=CASE WHEN BV.[" & dr("Origin_Field").ToString & "]='PROVEEDOR' THEN  'Proveedores' WHEN BV.[" & dr("Origin_Field").ToString & "] ='CLIENTE' THEN 'Clientes' WHEN BV.[" & dr("Origin_Field").ToString & "] ='ACREEDOR' THEN 'Proveedores' ELSE BV.[" & dr("Origin_Field").ToString & "] END,", dr("Destination_Field").ToString)
                        Else
                            If dr("Destination_Field").ToString = _CamposMaestra.TipoComprobante Then
                                ' Voucher letters are translated as on insert; unknown letters set
                                ' NULL.
                                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=CASE WHEN BV.[" & dr("Origin_Field").ToString & "]='I' THEN  'ingreso' WHEN BV.[" & dr("Origin_Field").ToString & "] ='E' THEN 'egreso' WHEN BV.[" & dr("Origin_Field").ToString & "] ='P' THEN 'pago' WHEN BV.[" & dr("Origin_Field").ToString & "]='T' then 'traslado' END,", dr("Destination_Field").ToString)
                            Else
                                If dr("Destination_Field").ToString = _CamposMaestra.Año Then
                                    ' Unlike the insert list, a mapped Año is recomputed here from
                                    ' the chosen date column rather than copied from its own
                                    ' origin column.
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=YEAR(CONVERT(VARCHAR(19), BV.[{1}], 120)),", _CamposMaestra.Año, _CampoFecha)
                                ElseIf dr("Destination_Field").ToString = _CamposMaestra.Mes Then
                                    ' Mapped Mes is likewise rebuilt from the date column as a
                                    ' Spanish month name.
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=CASE WHEN MONTH (BV.[{1}])=1 THEN 'Enero' ", _CamposMaestra.Mes, _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=2 THEN 'Febrero' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=3 THEN 'Marzo' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=4 THEN 'Abril' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=5 THEN 'Mayo' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=6 THEN 'Junio' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=7 THEN 'Julio' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=8 THEN 'Agosto' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=9 THEN 'Septiembre' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=10 THEN 'Octubre' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=11 THEN 'Noviembre' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=12 THEN 'Diciembre' ", _CampoFecha)
                                    GetUpdateCamposDetino = GetUpdateCamposDetino & " END,"
                                Else
                                    If dr("Destination_Field").ToString = _CamposMaestra.AgrupacionId Then
                                        Dim drc() As DataRow
                                        drc = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.Origen))
                                        ' Same grouping lookup as on insert, assigned to the
                                        ' grouping column.
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=(SELECT TOP 1 NUM_DOC from {1} WHERE ORIGEN=CASE", _CamposMaestra.AgrupacionId, _HeaderTableAgrupaciones)

                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'PROVEEDOR' THEN 'Proveedores' ", drc(0)("Origin_Field"))
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'CLIENTE'   THEN 'Clientes' ", drc(0)("Origin_Field"))
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'ACREEDOR'  THEN 'Proveedores' ", drc(0)("Origin_Field"))

                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" END") & vbNewLine
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" AND TipoComprobante=CASE")

                                        drc = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.TipoComprobante))
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'I' THEN 'ingreso' ", drc(0)("Origin_Field"))
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'E' THEN 'egreso' ", drc(0)("Origin_Field"))
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'P' THEN 'pago' ", drc(0)("Origin_Field"))
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'T' THEN 'traslado'", drc(0)("Origin_Field"))
                                        GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" END AND Nombre ='Sin clasificar'),")
                                    Else
                                        If dr("Destination_Field").ToString = _CamposMaestra.Cancelado Then
                                            ' CANCELADO sets 1; VIGENTE or anything else sets 0.
                                            GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("[{0}] = CASE WHEN BV.[{1}]='VIGENTE' THEN 0 WHEN BV.[{1}]='CANCELADO' THEN 1 ELSE 0 END,", _CamposMaestra.Cancelado, dr("Origin_Field"))
                                        Else
                                            ' Every other mapped field is copied straight, without
                                            ' the ISNULL default the insert list applies to
                                            ' numeric fields.
                                            GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=BV.[{1}],", dr("Destination_Field").ToString, dr("Origin_Field").ToString)
                                        End If

                                    End If
                                End If
                            End If

                        End If

                    End If
                End If
            Next

            Dim dr1 As DataRow()
            dr1 = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.Año))
            ' Unmapped year, month, grouping and cancel columns are filled here too, so updated
            ' rows get the same derived values as inserted rows.
            If dr1.Length = 0 Then
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=YEAR(CONVERT(VARCHAR(19), BV.[{1}], 120)),", _CamposMaestra.Año, _CampoFecha)
            End If
            dr1 = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.Mes))
            If dr1.Length = 0 Then
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=CASE WHEN MONTH (BV.[{1}])=1 THEN 'Enero' ", _CamposMaestra.Mes, _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=2 THEN 'Febrero' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=3 THEN 'Marzo' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=4 THEN 'Abril' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=5 THEN 'Mayo' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=6 THEN 'Junio' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=7 THEN 'Julio' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=8 THEN 'Agosto' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=9 THEN 'Septiembre' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=10 THEN 'Octubre' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=11 THEN 'Noviembre' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" WHEN MONTH (CONVERT(VARCHAR(19),BV.[{0}], 120))=12 THEN 'Diciembre' ", _CampoFecha)
                GetUpdateCamposDetino = GetUpdateCamposDetino & " END,"
            End If

            dr1 = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.AgrupacionId))
            If dr1.Length = 0 Then
                Dim drc() As DataRow
                drc = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.Origen))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" [{0}]=(SELECT TOP 1 NUM_DOC from {1} WHERE ORIGEN=CASE", _CamposMaestra.AgrupacionId, _HeaderTableAgrupaciones) & vbNewLine
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'PROVEEDOR' THEN 'Proveedores' ", drc(0)("Origin_Field"))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'CLIENTE'   THEN 'Clientes' ", drc(0)("Origin_Field"))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'ACREEDOR'  THEN 'Proveedores' ", drc(0)("Origin_Field"))

                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" END") & vbNewLine
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" AND TipoComprobante=CASE") & vbNewLine
                drc = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.TipoComprobante))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'I' THEN 'ingreso' ", drc(0)("Origin_Field"))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'E' THEN 'egreso' ", drc(0)("Origin_Field"))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'P' THEN 'pago' ", drc(0)("Origin_Field"))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("	WHEN BV.[{0}] = 'T' THEN 'traslado'", drc(0)("Origin_Field"))
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format(" END AND Nombre ='Sin clasificar'),")
            End If
            dr1 = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.Cancelado))
            ' Unmapped cancel flag is reset to 0 on every updated row.
            If dr1.Length = 0 Then
                GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("[{0}] = 0,", _CamposMaestra.Cancelado)
            End If

            ' Stamps change time with getdate() and the current login, with quotes doubled, as the
            ' last assignments, so no trailing comma is left.
            GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("FHA_CAMBIO =getdate(), ULTIMOUSR ='{0}'", PROCNASA.GLOBAL.gUsuario.Login.Replace("'", "''")) & vbNewLine
            ' Only rows whose UUID matches a row in #IMP_V_GM are updated; the WHERE repeats the
            ' join condition.
            GetUpdateCamposDetino = GetUpdateCamposDetino & String.Format("    FROM {0} GM INNER JOIN #IMP_V_GM BV ON GM.[{1}] = BV.[{2}] WHERE GM.[{1}] = BV.[{2}]", BookDestino, _Campo1, _Campo2)

            Return GetUpdateCamposDetino

        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetCamposOrigen: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function
    ''' <summary>
    ''' Lists the destination columns for the INSERT: every mapped destination except Errores, then
    ''' year, month, grouping and cancel appended in that order when missing, matching the tail of
    ''' GetCamposOrigenInsertUpdate2.
    ''' </summary>
    Public Function GetCamposDetino(ID As Integer) As String
        Try
            Dim _DAL_gMaestraFieldNames As CLS_gMaestraInfo.FieldNames = New CLS_gMaestraInfo.FieldNames()
            GetCamposDetino = String.Empty
            Dim dt = GetCamposDetalle(ID)
            For Each dr As DataRow In dt.Rows
                ' Leaving out CampoErrores here lines up with GetCamposOrigenInsertUpdate2, which
                ' adds no expression for that row.
                If dr("Destination_Field") <> CampoErrores Then
                    GetCamposDetino = GetCamposDetino & "[" & dr("Destination_Field").ToString & "],"
                End If
            Next
            ' Contains tests the text built so far, so a mapped field whose name merely contains
            ' the year name also counts as present.
            If GetCamposDetino.Contains(_DAL_gMaestraFieldNames.Año) = False Then
                GetCamposDetino = GetCamposDetino & "[" & _DAL_gMaestraFieldNames.Año & "],"
            End If
            If GetCamposDetino.Contains(_DAL_gMaestraFieldNames.Mes) = False Then
                GetCamposDetino = GetCamposDetino & "[" & _DAL_gMaestraFieldNames.Mes & "],"
            End If
            If GetCamposDetino.Contains(_DAL_gMaestraFieldNames.AgrupacionId) = False Then
                GetCamposDetino = GetCamposDetino & "[" & _DAL_gMaestraFieldNames.AgrupacionId & "],"
            End If

            If GetCamposDetino.Contains(_DAL_gMaestraFieldNames.Cancelado) = False Then
                GetCamposDetino = GetCamposDetino & "[" & _DAL_gMaestraFieldNames.Cancelado & "],"
            End If

            ' Drops the trailing comma; Cancelado is appended unless already present, so the text
            ' is not empty at this point.
            GetCamposDetino = Mid(GetCamposDetino, 1, GetCamposDetino.Length - 1)

            Return GetCamposDetino
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetCamposOrigen: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the mapping rows of config ID for the SQL builders, with any ']' in both name
    ''' columns doubled only in memory, so "A]B" becomes "A]]B" and stays inside the brackets the
    ''' callers add. Soft-deleted rows carry a negative number and do not match a positive ID. A
    ''' Nothing table is returned as is, and the callers read .Rows without checking.
    ''' </summary>
    Private Function GetCamposDetalle(ID As Integer) As DataTable
        Dim _SQLCampos As String = String.Format("SELECT * FROM {0} where num_doc={1}", DetailTableName, ID)
        Dim dt As DataTable = SqlHelper.ExecuteDatatable(_SQLCampos, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        If dt IsNot Nothing Then
            For Each dr As DataRow In dt.Rows
                For Each campo As String In New String() {"Origin_Field", "Destination_Field"}
                    If IsDBNull(dr(campo)) = False Then dr(campo) = dr(campo).ToString.Replace("]", "]]")
                Next
            Next
        End If
        Return dt
    End Function

    ''' <summary>
    ''' Soft-deletes a single mapping row by negating its NUM_DOC for the given idDet, e.g. 12
    ''' becomes -12, and returns 1 when it matched or 0 otherwise; the row then drops out of
    ''' GetCamposDetalle and the other reads.
    ''' </summary>
    Public Function DeleteDET(Id As Integer, IdDET As Integer) As Integer
        Dim _Sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = {1} and idDet={2}; SELECT @@RowCount ", DetailTableName, Id, IdDET)
        Return SqlHelper.ExecuteScalar(_Sql, ConnectionString)
    End Function
    ''' <summary>
    ''' Despite the parameter name, the match is on Destination_Field. Returns Nothing when no live
    ''' row matches; when several match, the loop keeps the last one.
    ''' </summary>
    Public Function GetEntityObjectDET(ByVal Id As Integer, CampoOrigen As String) As CLS_gConf_ImportVirtualDETInfo
        Try
            ' Nothing becomes an empty string and single quotes are doubled so the value stays
            ' inside the literal.
            Dim _sSQL As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC = {1} AND NUM_DOC > 0 and Destination_Field='{2}'", DetailTableName, Id, If(CampoOrigen, String.Empty).Replace("'", "''"))
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(_sSQL, ConnectionString)
            Dim _CLS_gConf_ImportVirtualDETInfo As New CLS_gConf_ImportVirtualDETInfo
            If dt Is Nothing = False AndAlso dt.Rows.Count > 0 Then
                For Each Det As DataRow In dt.Rows
                    _CLS_gConf_ImportVirtualDETInfo = GetEntityObjectDET(Det)
                Next
            Else
                Return Nothing
            End If
            Return _CLS_gConf_ImportVirtualDETInfo
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetEntityObject: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

#Region "Errores fenreVik"
    Public Function GetErroresFenreVik(ID As Integer) As String
        Try
            Dim _CamposMaestra As CLS_gMaestraInfo.FieldNames = New CLS_gMaestraInfo.FieldNames()
            Dim dr As DataRow()
            Dim _Objmaestra As New MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            Dim _tableObservaciones As String = _Objmaestra.GetHeaderTableName("gMaestraObservaciones")
            Dim _BookInfo As New MINETRA.CoreFoundation.eBook.EntityObjects.CLS_BookInfo
            Dim _BookBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book()
            Dim IDGMaestraObserva As Integer

            ' The observations book id is looked up by name; it becomes CVE_BLOQ on the new rows
            ' and the key of its folio counter.
            _BookInfo = _BookBAL.GetBook("gMaestraObservaciones")
            IDGMaestraObserva = _BookInfo.Id

            Dim dt = GetCamposDetalle(ID)
            Dim _Insert As String = String.Empty
            For Each dr2 As DataRow In dt.Rows
                If dr2("Destination_Field") = CampoErrores Then
                    ' A UUID mapping is required; without one dr(0) throws and the error is
                    ' wrapped.
                    dr = dt.Select(String.Format("Destination_Field='{0}'", _CamposMaestra.uuid))
                    _Insert = _Insert & String.Format("INSERT {0} ([UUID],[Observaciones1])  ", _tableObservaciones) & vbNewLine
                    ' Rows whose status is ACEPTADA or VIGENTE are skipped; a NULL status also
                    ' fails both `<>` tests under SQL's NULL rules, so those rows are skipped too.
                    _Insert = _Insert & String.Format("SELECT V.[{0}],V.[{1}] FROM #IMP_V_GM  V where  V.[{1}]<>'ACEPTADA' and  V.[{1}]<>'VIGENTE'", dr(0)("Origin_Field"), dr2("Origin_Field"), _tableObservaciones) & vbNewLine
                    ' Captures the insert count at once, before the next UPDATE resets @@RowCount.
                    _Insert = _Insert & "SET @SegActualizados = @@RowCount" & vbNewLine
                    ' Only the rows just inserted, whose NUM_DOC is neither CVE_ENC nor its negative,
                    ' are stamped.
                    _Insert = _Insert & String.Format("UPDATE {0} Set NUM_DOC = CVE_ENC, CVE_BLOQ ={1},USUARIO ='{2}' WHERE ISNULL(NUM_DOC, 0) NOT IN (CVE_ENC, -CVE_ENC)", _tableObservaciones, IDGMaestraObserva, PROCNASA.GLOBAL.gUsuario.Login.Replace("'", "''")) & vbNewLine
                    ' The folio grows by this run's count.
                    _Insert = _Insert & String.Format("UPDATE dbCONF_BLOQ SET FOL_ACT = (FOL_ACT + @SegActualizados) WHERE CVE_BLOQ = {0}", IDGMaestraObserva) & vbNewLine
                End If
            Next
            Return _Insert
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_gConf_ImportVirtualDAL.GetErroresFenreVik: {0}", ex.Message)

            Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
    End Function

#End Region
End Class
End Namespace
