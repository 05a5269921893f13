Imports System.Data.SqlClient

Namespace Common.DataLayer

    ''' <summary>
    ''' Base of the data objects: a connection string (the system database unless set) and the
    ''' statements run against it, with their values passed as parameters (names and values side by side).
    ''' </summary>
    Public Class CLS_BaseDataObject

        Private m_ConnectionString As String

        Public Property ConnectionString As String
            Get
                If String.IsNullOrEmpty(m_ConnectionString) Then Return DB.DefaultConnectionString
                Return m_ConnectionString
            End Get
            Set(value As String)
                m_ConnectionString = value
            End Set
        End Property

        Public Function ExecuteNonQuery(ByVal Sql As String, Optional ByVal ParamNames As String() = Nothing, Optional ByVal ParamValues As Object() = Nothing) As Integer
            Return DB.NonQuery(ConnectionString, Sql, DB.Pairs(ParamNames, ParamValues))
        End Function

        Public Function ExecuteScalar(ByVal Sql As String, Optional ByVal ParamNames As String() = Nothing, Optional ByVal ParamValues As Object() = Nothing) As Object
            Return DB.Scalar(ConnectionString, Sql, DB.Pairs(ParamNames, ParamValues))
        End Function

        Public Function ExecuteDatatable(ByVal Sql As String, Optional ByVal ParamNames As String() = Nothing, Optional ByVal ParamValues As Object() = Nothing) As DataTable
            Return DB.Table(ConnectionString, Sql, DB.Pairs(ParamNames, ParamValues))
        End Function

    End Class

    ''' <summary>The kind of value a CLS_FieldValues carries (how it is written into the book's table).</summary>
    Public Module ModEnums
        Public Enum FieldType
            cadena
            numero
            [String]
            Numeric
            [Double]
        End Enum
    End Module

    ''' <summary>One column of a book row and its value, for Functions.InsertinBook / UpdateinBook.</summary>
    Public Class CLS_FieldValues
        Public Property FieldName As String
        Public Property Value As Object
        Public Property Type As FieldType

        Public Sub New(ByVal FieldName As String, ByVal Value As Object)
            Me.New(FieldName, Value, FieldType.String)
        End Sub

        Public Sub New(ByVal FieldName As String, ByVal Value As Object, ByVal Type As FieldType)
            Me.FieldName = FieldName
            Me.Value = Value
            Me.Type = Type
        End Sub
    End Class

    ''' <summary>
    ''' Writes a document into a book by book name. The third argument is either the transaction the
    ''' statements run in (CLS_SqlCommandWithTransaction) or the detail rows (List(Of List(Of CLS_FieldValues)))
    ''' written into the book's detail table under the document, numbered NUM_REN 1, 2 …
    ''' </summary>
    Public Module Functions

        Private Function Pars(ByVal Values As List(Of CLS_FieldValues), ByVal Names As List(Of String), ByVal Prefix As String) As List(Of KeyValuePair(Of String, Object))
            Dim l As New List(Of KeyValuePair(Of String, Object))
            For i As Integer = 0 To Values.Count - 1
                Names.Add(Values(i).FieldName)
                l.Add(New KeyValuePair(Of String, Object)(Prefix & i, DB.FieldValue(Values(i))))
            Next
            Return l
        End Function

        Private Sub WriteDetail(ByVal Book As eBook.EntityObjects.CLS_BookInfo, ByVal NumDoc As Integer, ByVal Detail As Object, ByVal Tran As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction, ByVal ConnectionString As String)
            Dim rows = TryCast(Detail, List(Of List(Of CLS_FieldValues)))
            If rows Is Nothing OrElse String.IsNullOrEmpty(Book.DetailTableName) Then Return
            DB.NonQuery(ConnectionString, String.Format("DELETE FROM {0} WHERE NUM_DOC = @d", Book.DetailTableName), DB.P("@d", NumDoc), Tran)
            For r As Integer = 0 To rows.Count - 1
                Dim names As New List(Of String) From {"NUM_DOC", "NUM_REN"}
                Dim values = Pars(rows(r), names, "@p")
                values.InsertRange(0, DB.P("@d", NumDoc, "@r", r + 1))
                DB.NonQuery(ConnectionString, String.Format("INSERT INTO {0} ({1}) VALUES ({2})", Book.DetailTableName, String.Join(",", names), String.Join(",", values.Select(Function(x) x.Key))), values, Tran)
            Next
        End Sub

        Private Function GetBook(ByVal BookName As String, ByVal Tran As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction, ByVal ConnectionString As String) As eBook.EntityObjects.CLS_BookInfo
            Dim info = New eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.GetBook(BookName, Tran)
            If info Is Nothing Then Throw New Exception(String.Format("No existe el book {0}", BookName))
            Return info
        End Function

        ''' <summary>Inserts the document with the book's next document number (its folio) and returns that number.</summary>
        Public Function InsertinBook(ByVal BookName As String, ByVal Values As List(Of CLS_FieldValues), ByVal DetailOrTransaction As Object, ByVal ConnectionString As String) As Integer
            Dim tran = TryCast(DetailOrTransaction, PROCNASA.DataAccess.CLS_SqlCommandWithTransaction)
            Dim info = GetBook(BookName, tran, ConnectionString)
            Dim numDoc As Integer = New eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.NextDocumentNumber(info.Id, tran)
            Dim names As New List(Of String) From {"NUM_DOC"}
            Dim parameters = Pars(Values, names, "@p")
            parameters.Insert(0, New KeyValuePair(Of String, Object)("@NUM_DOC", numDoc))
            DB.NonQuery(ConnectionString, eBook.BusinessLayer.CLS_Book.InsertSql(info.TableName, names, parameters.Select(Function(x) x.Key),
                DB.Table(ConnectionString, "SELECT TOP 0 * FROM " & info.TableName, Nothing, tran).Columns.Contains("CVE_ENC")), parameters, tran)
            WriteDetail(info, numDoc, DetailOrTransaction, tran, ConnectionString)
            Return numDoc
        End Function

        ''' <summary>Rewrites the given columns of the document NUM_DOC = Id (and its detail when given); returns the rows changed.</summary>
        Public Function UpdateinBook(ByVal BookName As String, ByVal Values As List(Of CLS_FieldValues), ByVal DetailOrTransaction As Object, ByVal Id As Integer, ByVal ConnectionString As String) As Integer
            Dim tran = TryCast(DetailOrTransaction, PROCNASA.DataAccess.CLS_SqlCommandWithTransaction)
            Dim info = GetBook(BookName, tran, ConnectionString)
            Dim names As New List(Of String)
            Dim parameters = Pars(Values, names, "@p")
            parameters.Add(New KeyValuePair(Of String, Object)("@NUM_DOC", Id))
            Dim n = DB.NonQuery(ConnectionString, String.Format("UPDATE {0} SET {1} WHERE NUM_DOC=@NUM_DOC", info.TableName, String.Join(",", names.Select(Function(c, i) c & "=@p" & i))), parameters, tran)
            WriteDetail(info, Id, DetailOrTransaction, tran, ConnectionString)
            Return n
        End Function

    End Module

End Namespace
