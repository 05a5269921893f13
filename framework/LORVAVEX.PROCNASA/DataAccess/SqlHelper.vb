Imports System.Data.SqlClient

Namespace DataAccess

    ''' <summary>
    ''' Runs SQL on SQL Server (System.Data.SqlClient). Each call opens its own connection from the
    ''' connection string and closes it; engine errors reach the caller as SqlException. The callers
    ''' spell it SqlHelper and SQLHelper (one class: Visual Basic names ignore case).
    ''' </summary>
    Partial Public Class SqlHelper

        Public Shared Function ExecuteDatatable(sql As String, connectionString As String) As DataTable
            Return ExecuteDatatable(sql, connectionString, 0, Nothing)
        End Function

        ''' <summary>timeout in seconds; 0 keeps the default of the command.</summary>
        Public Shared Function ExecuteDatatable(sql As String, connectionString As String, timeout As Integer) As DataTable
            Return ExecuteDatatable(sql, connectionString, timeout, Nothing)
        End Function

        Public Shared Function ExecuteDatatable(sql As String, connectionString As String, ParamArray parameters() As SqlParameter) As DataTable
            Return ExecuteDatatable(sql, connectionString, 0, parameters)
        End Function

        Private Shared Function ExecuteDatatable(sql As String, connectionString As String, timeout As Integer, parameters() As SqlParameter) As DataTable
            Using cn As New SqlConnection(connectionString), cmd As SqlCommand = NewCommand(sql, cn, Nothing, timeout, parameters)
                Dim dt As New DataTable()
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                cmd.Parameters.Clear()
                Return dt
            End Using
        End Function

        ''' <summary>Runs a statement and returns the rows it affected.</summary>
        Public Shared Function ExecuteNonQuery(sql As String, connectionString As String) As Integer
            Return ExecuteNonQuery(sql, connectionString, New SqlParameter() {})
        End Function

        Public Shared Function ExecuteNonQuery(sql As String, connectionString As String, ParamArray parameters() As SqlParameter) As Integer
            Using cn As New SqlConnection(connectionString)
                cn.Open()
                Return ExecuteNonQuery(sql, cn, Nothing, 0, parameters)
            End Using
        End Function

        ''' <summary>Runs a statement on an open connection (and its transaction, which may be Nothing).</summary>
        Public Shared Function ExecuteNonQuery(sql As String, connection As SqlConnection, transaction As SqlTransaction, timeout As Integer, ParamArray parameters() As SqlParameter) As Integer
            Using cmd As SqlCommand = NewCommand(sql, connection, transaction, timeout, parameters)
                Dim n As Integer = cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                Return n
            End Using
        End Function

        ''' <summary>The first column of the first row, or Nothing when there is no row.</summary>
        Public Shared Function ExecuteScalar(sql As String, connectionString As String) As Object
            Return ExecuteScalar(sql, connectionString, New SqlParameter() {})
        End Function

        Public Shared Function ExecuteScalar(sql As String, connectionString As String, ParamArray parameters() As SqlParameter) As Object
            Using cn As New SqlConnection(connectionString)
                cn.Open()
                Using cmd As SqlCommand = NewCommand(sql, cn, Nothing, 0, parameters)
                    Dim value As Object = cmd.ExecuteScalar()
                    cmd.Parameters.Clear()
                    Return value
                End Using
            End Using
        End Function

        ''' <summary>A SQL Server connection string with SQL Server authentication.</summary>
        Public Shared Function BuildSQLConnectionString(server As String, user As String, password As String, database As String) As String
            Dim builder As New SqlConnectionStringBuilder With {
                .DataSource = If(server, String.Empty),
                .InitialCatalog = If(database, String.Empty),
                .UserID = If(user, String.Empty),
                .Password = If(password, String.Empty)
            }
            Return builder.ConnectionString
        End Function

        ''' <summary>
        ''' True when a connection can be opened with the connection string; False when the server or the
        ''' database can't be reached or the string is empty. A string that is not a connection string throws.
        ''' </summary>
        Public Shared Function VerifyDatabaseConnection(connectionString As String) As Boolean
            If String.IsNullOrWhiteSpace(connectionString) Then Return False
            Using cn As New SqlConnection(connectionString)
                Try
                    cn.Open()
                    Return cn.State = ConnectionState.Open
                Catch ex As SqlException
                    Return False
                Catch ex As InvalidOperationException
                    Return False
                End Try
            End Using
        End Function

        Private Shared Function NewCommand(sql As String, connection As SqlConnection, transaction As SqlTransaction, timeout As Integer, parameters() As SqlParameter) As SqlCommand
            Dim cmd As New SqlCommand(sql, connection, transaction) With {.CommandType = CommandType.Text}
            If timeout > 0 Then cmd.CommandTimeout = timeout
            If parameters IsNot Nothing Then
                For Each p As SqlParameter In parameters
                    If p.Value Is Nothing Then p.Value = DBNull.Value
                    cmd.Parameters.Add(p)
                Next
            End If
            Return cmd
        End Function

    End Class

End Namespace
