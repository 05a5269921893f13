Imports System.Data.SqlClient
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' The statements of the framework: always with their values as parameters, through SqlHelper on the given
''' connection string, or inside the given transaction (CLS_SqlCommandWithTransaction) when there is one.
''' </summary>
Friend Module DB

    ''' <summary>
    ''' Fallback when a caller gives no connection string. Run and the SqlHelper calls below use it
    ''' only for Nothing, so an empty string passes through unchanged; CLS_BaseDataObject also uses
    ''' it for an empty one. It is Nothing until the global configuration is loaded.
    ''' </summary>
    Friend ReadOnly Property DefaultConnectionString As String
        Get
            If PROCNASA.GLOBAL.CONFIG Is Nothing Then Return Nothing
            Return PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        End Get
    End Property

    Friend Function P(ParamArray NamesAndValues As Object()) As List(Of KeyValuePair(Of String, Object))
        Dim l As New List(Of KeyValuePair(Of String, Object))
        For i As Integer = 0 To NamesAndValues.Length - 2 Step 2
            l.Add(New KeyValuePair(Of String, Object)(CStr(NamesAndValues(i)), NamesAndValues(i + 1)))
        Next
        Return l
    End Function

    ''' <summary>
    ''' Names and values are matched by position. Nothing names give an empty list. Values must be
    ''' at least as long as Names or Values(i) throws, and extra values are ignored.
    ''' </summary>
    Friend Function Pairs(ByVal Names As String(), ByVal Values As Object()) As List(Of KeyValuePair(Of String, Object))
        Dim l As New List(Of KeyValuePair(Of String, Object))
        If Names IsNot Nothing Then
            For i As Integer = 0 To Names.Length - 1
                l.Add(New KeyValuePair(Of String, Object)(Names(i), Values(i)))
            Next
        End If
        Return l
    End Function

    ''' <summary>
    ''' For numero, Numeric and Double, a Boolean or the text true/false in any case becomes 1/0,
    ''' and empty text becomes DBNull. Anything else goes through CDec, which throws on text that is
    ''' not a number; (ACTIVO, "False", numero) binds 0. Every other kind is sent as CStr of the
    ''' value.
    ''' </summary>
    Friend Function FieldValue(ByVal f As Common.DataLayer.CLS_FieldValues) As Object
        If f.Value Is Nothing OrElse IsDBNull(f.Value) Then Return DBNull.Value
        Select Case f.Type
            Case Common.DataLayer.FieldType.numero, Common.DataLayer.FieldType.Numeric, Common.DataLayer.FieldType.Double
                If TypeOf f.Value Is Boolean Then Return If(CBool(f.Value), 1, 0)
                If TypeOf f.Value Is String AndAlso String.IsNullOrEmpty(CStr(f.Value)) Then Return DBNull.Value
                Dim b As Boolean
                If TypeOf f.Value Is String AndAlso Boolean.TryParse(CStr(f.Value), b) Then Return If(b, 1, 0)
                Return CDec(f.Value)
            Case Else
                Return CStr(f.Value)
        End Select
    End Function

    ''' <summary>
    ''' A parameter whose value is Nothing is not sent at all, and SQL Server reports it as missing,
    ''' so Nothing is turned into DBNull.
    ''' </summary>
    Private Function Command(ByVal Conn As SqlConnection, ByVal Sql As String, ByVal Params As IEnumerable(Of KeyValuePair(Of String, Object)), ByVal Tran As SqlTransaction) As SqlCommand
        Dim cmd As New SqlCommand(Sql, Conn, Tran)
        If Params IsNot Nothing Then
            For Each kv In Params
                cmd.Parameters.AddWithValue(kv.Key, If(kv.Value, DBNull.Value))
            Next
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' With a transaction, the work runs on that transaction's connection, which stays open and
    ''' belongs to the caller. Without one, it opens its own connection, and the Using closes it
    ''' when the work returns or throws.
    ''' </summary>
    Private Function Run(Of T)(ByVal ConnectionString As String, ByVal Tran As CLS_SqlCommandWithTransaction, ByVal Work As Func(Of SqlConnection, SqlTransaction, T)) As T
        If Tran IsNot Nothing Then Return Work(Tran.Connection, Tran.Transaction)
        Using conn As New SqlConnection(If(ConnectionString, DefaultConnectionString))
            conn.Open()
            Return Work(conn, Nothing)
        End Using
    End Function

    Private Function SqlParams(ByVal Params As IEnumerable(Of KeyValuePair(Of String, Object))) As SqlParameter()
        If Params Is Nothing Then Return New SqlParameter() {}
        Return Params.Select(Function(kv) New SqlParameter(kv.Key, If(kv.Value, DBNull.Value))).ToArray()
    End Function

    ''' <summary>
    ''' Without a transaction the statement goes to SqlHelper. With one, it runs as a command
    ''' carrying that transaction, because ADO.NET rejects a command on a connection with a pending
    ''' local transaction unless the command carries it. NonQuery and Scalar route the same way.
    ''' </summary>
    Friend Function Table(ByVal ConnectionString As String, ByVal Sql As String, Optional ByVal Params As IEnumerable(Of KeyValuePair(Of String, Object)) = Nothing, Optional ByVal Tran As CLS_SqlCommandWithTransaction = Nothing) As DataTable
        If Tran Is Nothing Then Return SqlHelper.ExecuteDatatable(Sql, If(ConnectionString, DefaultConnectionString), SqlParams(Params))
        Return Run(ConnectionString, Tran, Function(c, t)
                                                Dim dt As New DataTable
                                                Using cmd = Command(c, Sql, Params, t), da As New SqlDataAdapter(cmd)
                                                    da.Fill(dt)
                                                End Using
                                                Return dt
                                            End Function)
    End Function

    Friend Function NonQuery(ByVal ConnectionString As String, ByVal Sql As String, Optional ByVal Params As IEnumerable(Of KeyValuePair(Of String, Object)) = Nothing, Optional ByVal Tran As CLS_SqlCommandWithTransaction = Nothing) As Integer
        If Tran Is Nothing Then Return SqlHelper.ExecuteNonQuery(Sql, If(ConnectionString, DefaultConnectionString), SqlParams(Params))
        Return Run(ConnectionString, Tran, Function(c, t)
                                                Using cmd = Command(c, Sql, Params, t)
                                                    Return cmd.ExecuteNonQuery()
                                                End Using
                                            End Function)
    End Function

    Friend Function Scalar(ByVal ConnectionString As String, ByVal Sql As String, Optional ByVal Params As IEnumerable(Of KeyValuePair(Of String, Object)) = Nothing, Optional ByVal Tran As CLS_SqlCommandWithTransaction = Nothing) As Object
        If Tran Is Nothing Then Return SqlHelper.ExecuteScalar(Sql, If(ConnectionString, DefaultConnectionString), SqlParams(Params))
        Return Run(ConnectionString, Tran, Function(c, t)
                                                Using cmd = Command(c, Sql, Params, t)
                                                    Return cmd.ExecuteScalar()
                                                End Using
                                            End Function)
    End Function

    ''' <summary>Inserts a row and gives back its IDENTITY value.</summary>
    Friend Function Insert(ByVal ConnectionString As String, ByVal Sql As String, ByVal Params As IEnumerable(Of KeyValuePair(Of String, Object)), Optional ByVal Tran As CLS_SqlCommandWithTransaction = Nothing) As Integer
        ' The INSERT yields no result set, so the scalar read comes from the SELECT.
        ' SCOPE_IDENTITY is the identity made in this batch's own scope, not one made by a
        ' trigger. It is NULL when the statement made none, and 0 is returned then.
        Dim o = Scalar(ConnectionString, Sql & "; SELECT CAST(SCOPE_IDENTITY() AS INT)", Params, Tran)
        Return If(o Is Nothing OrElse IsDBNull(o), 0, CInt(o))
    End Function

    ''' <summary>
    ''' Int, Str and Bool read column values: Nothing and DBNull give 0, empty text and False.
    ''' Anything else goes through CInt, CStr or CBool, so a decimal rounds to even (CInt(2.5D) = 2)
    ''' and text that does not convert throws.
    ''' </summary>
    Friend Function Int(ByVal o As Object) As Integer
        If o Is Nothing OrElse IsDBNull(o) Then Return 0
        Return CInt(o)
    End Function

    Friend Function Str(ByVal o As Object) As String
        If o Is Nothing OrElse IsDBNull(o) Then Return String.Empty
        Return CStr(o)
    End Function

    Friend Function Bool(ByVal o As Object) As Boolean
        If o Is Nothing OrElse IsDBNull(o) Then Return False
        Return CBool(o)
    End Function

End Module
