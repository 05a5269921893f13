Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports System.Text

Namespace DataLayer
    ''' <summary>
    ''' Runs SQL Server statements built from strings through SqlHelper against external tables. It
    ''' can list databases, tables and columns, read rows in full or by page, count rows, and mark
    ''' or delete rows by a status column. Table names, column names, filters and ORDER BY text are
    ''' placed into the SQL unchanged, so callers must pass valid SQL fragments. Only some value
    ''' literals have their quotes escaped.
    ''' </summary>
    Public Class CLS_InterfazSql_DAL
        Public Property ConnectionString As String

        ''' <summary>
        ''' Uses IsNullOrEmpty, so a whitespace-only global connection string is still accepted
        ''' here.
        ''' </summary>
        Public Sub New()
            If Not String.IsNullOrEmpty(PROCNASA.GLOBAL.CONFIG.SystemConnectionString) Then Me.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        End Sub

        ''' <summary>
        ''' Fields becomes the select list as given. A blank Filter drops the WHERE clause and
        ''' returns every row. Queries may run for up to 600 seconds. The result table is renamed to
        ''' TableName so callers can tell tables apart.
        ''' </summary>
        Public Function GetComprobantes(TableName As String, Fields As String, Filter As String) As DataTable
            Try
                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception("No se recibió el nombre de la tabla.")

                Dim f As String = String.Empty
                If Not String.IsNullOrWhiteSpace(Filter) Then f = String.Format("where {0}", Filter)

                Dim strSql As String = String.Format("select {0} from {1} {2}", Fields, TableName, f)

                Dim dt As DataTable = SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString, 600)
                dt.TableName = TableName

                Return dt
            Catch ex As Exception
                Throw New Exception(String.Format("GetComprobantes: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Lists a table's column names. The optional connection string, when not blank, replaces
        ''' the instance one. Matching is on TABLE_NAME alone, so same-named tables in different
        ''' schemas all add their columns. Returns Nothing when no columns are found.
        ''' </summary>
        Public Function GetTableColumns(TableName As String, Optional vConnectionString As String = "") As List(Of String)
            Try
                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception("No se recibió el nombre de la tabla.")

                Dim strSql As String = String.Format("select COLUMN_NAME from information_schema.columns where TABLE_NAME = '{0}'", Replace(TableName, "'", "''"))

                Dim dt As DataTable = SqlHelper.ExecuteDatatable(strSql, If(String.IsNullOrWhiteSpace(vConnectionString), Me.ConnectionString, vConnectionString))
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    Dim result As New List(Of String)
                    For Each r As DataRow In dt.Rows
                        result.Add(r("COLUMN_NAME").ToString)
                    Next

                    Return result
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw New Exception(String.Format("GetTableColumns: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Writes Status into StatusFieldName for the row whose UUIDFieldName equals UUID, but only
        ''' if that column is currently NULL or blank after right-trimming. A row that was already
        ''' marked is left unchanged. Returns the affected-row count, so 0 means the UUID was not
        ''' found or already had a status.
        ''' </summary>
        Public Function UpdateExternalImportationStatus(TableName As String, UUIDFieldName As String, UUID As String, StatusFieldName As String, Status As String) As Integer
            Try
                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception("No se recibió el parámetro <TableName>")
                If String.IsNullOrWhiteSpace(UUIDFieldName) Then Throw New Exception("No se recibió el parámetro <UUIDFieldName>")
                If String.IsNullOrWhiteSpace(UUID) Then Throw New Exception("No se recibió el parámetro <UUID>")
                If String.IsNullOrWhiteSpace(StatusFieldName) Then Throw New Exception("No se recibió el parámetro <StatusFieldName>")

                Dim strSql As String = String.Format("update {0} set {1} = '{2}' where {3} = '{4}' and rtrim(isnull({1},'')) = ''",
                                                     TableName, StatusFieldName, PROCNASA.Funciones.sqlEscape(Status), UUIDFieldName, Replace(UUID, "'", "''"))

                Return SqlHelper.ExecuteNonQuery(strSql, Me.ConnectionString)

            Catch ex As Exception
                Throw New Exception(String.Format("UpdateExternalImportationStatus: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Deletes every row whose status column is non-blank, which means the rows marked by
        ''' UpdateExternalImportationStatus. Neither argument is checked before it goes into the
        ''' SQL.
        ''' </summary>
        Public Function DeleteProcessed(TableName As String, FieldStatus As String) As Integer
            Try

                Dim strSQL As String = String.Format("Delete from {0} where rtrim(isnull({1},'')) <> ''", TableName, FieldStatus)

                Return SqlHelper.ExecuteNonQuery(strSQL, ConnectionString)

            Catch ex As Exception
                Throw New Exception(String.Format("DeleteProcessed: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Lists the database names on the server that ConnectionString points to.
        ''' </summary>
        Public Function GetDatabases() As DataTable
            Try
                Dim strSql As String = "select name from sys.databases;"

                Return SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString)

            Catch ex As Exception
                Throw New Exception(String.Format("GetDatabases: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Lists every entry in information_schema.tables, which includes views as well as base
        ''' tables.
        ''' </summary>
        Public Function GetTablesName() As DataTable
            Try
                Dim strSql As String = "select table_name from information_schema.tables;"

                Return SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString)

            Catch ex As Exception
                Throw New Exception(String.Format("GetDatabases: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Returns one column, ColumnName, with the table's column names. Returns Nothing for a
        ''' null or empty name. The N prefix sends the name as a Unicode literal.
        ''' </summary>
        Public Function GetColumnsNameByExternalTable(TableName As String) As DataTable
            Try
                If Not String.IsNullOrEmpty(TableName) Then
                    Dim strSql As String = String.Format("SELECT COLUMN_NAME as [ColumnName] FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = N'{0}'", Replace(TableName, "'", "''"))
                    Return SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString)
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("GetColumnsNameByTable: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Uses the same Filter convention as GetCFDIByRange, so a count and the pages read with
        ''' the same filter cover the same rows. The scalar result is converted to Integer
        ''' implicitly.
        ''' </summary>
        Public Function GetTotalCFDI(TableName As String, Filter As String, Optional _ConnectionString As String = "") As Integer
            Try
                If String.IsNullOrEmpty(_ConnectionString) Then _ConnectionString = Me.ConnectionString
                If Not String.IsNullOrEmpty(Filter) Then Filter = String.Format(" WHERE {0}", Filter)
                Dim strSql As String = String.Format("select count(*) from {0} {1}", TableName, Filter)
                Return SqlHelper.ExecuteScalar(strSql, _ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("GetCFDIByRange: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Reads one page of rows. OFFSET/FETCH needs the ORDER BY, and ColumnOrder should give a
        ''' stable order so pages do not overlap or skip rows. For example, with Top = 100, Offset =
        ''' 200 returns rows 201 through 300.
        ''' </summary>
        Public Function GetCFDIByRange(TableName As String, Offset As Integer, Top As Integer, Filter As String, ColumnOrder As String, Optional _ConnectionString As String = "") As DataTable
            Try
                If String.IsNullOrEmpty(_ConnectionString) Then _ConnectionString = Me.ConnectionString
                If Not String.IsNullOrEmpty(Filter) Then Filter = String.Format(" WHERE {0}", Filter)
                Dim strSql As String = String.Format("select * from {0} {1} ORDER BY {2} OFFSET {3} ROWS FETCH NEXT {4} ROWS ONLY", TableName, Filter, ColumnOrder, Offset, Top)
                Return SqlHelper.ExecuteDatatable(strSql, _ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("GetCFDIByRange: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Works like GetCFDIByRange but selects only Columns. Note that Columns is the fourth
        ''' argument here but the sixth placeholder in the format string.
        ''' </summary>
        Public Function GetXMLCFDIByRange(TableName As String, Offset As Integer, Top As Integer, Columns As String, Filter As String, ColumnOrder As String, Optional _ConnectionString As String = "") As DataTable
            Try
                If String.IsNullOrEmpty(_ConnectionString) Then _ConnectionString = Me.ConnectionString
                If Not String.IsNullOrEmpty(Filter) Then Filter = String.Format(" WHERE {0}", Filter)
                Dim strSql As String = String.Format("select {5} from {0} {1} ORDER BY {2} OFFSET {3} ROWS FETCH NEXT {4} ROWS ONLY", TableName, Filter, ColumnOrder, Offset, Top, Columns)
                Return SqlHelper.ExecuteDatatable(strSql, _ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("GetCFDIByRange: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Sets the fixed column Procesado to ValueUpdate for rows whose ColumnKey appears in List.
        ''' List is inserted as is, so it must already be a comma-separated list of correctly quoted
        ''' values, such as 'A','B'. Returns the affected-row count as a string, or "0" when List or
        ''' TableName is empty.
        ''' </summary>
        Public Function UpdateStatuImport(TableName As String, List As String, ColumnKey As String, ValueUpdate As String, Optional _ConnectionString As String = "") As String
            Try
                If String.IsNullOrEmpty(_ConnectionString) Then _ConnectionString = Me.ConnectionString
                If Not String.IsNullOrEmpty(List) AndAlso Not String.IsNullOrEmpty(TableName) Then
                    Dim strSql As New StringBuilder()
                    strSql.AppendFormat("UPDATE {0} SET Procesado = '{1}' WHERE {2} IN({3})", TableName, Replace(ValueUpdate, "'", "''"), ColumnKey, List)
                    Return SqlHelper.ExecuteNonQuery(strSql.ToString, _ConnectionString).ToString
                Else
                    Return 0
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("UpdateStatuImport: {0}", ex.Message))
            End Try
        End Function
    End Class


End Namespace
