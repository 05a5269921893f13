Imports System.Data.SqlClient

Namespace DataLayer

    Partial Public Class CLS_gMaestraDAL
        ''' <summary>
        ''' Hands out document numbers (folios) for a named book kept in dbCONF_BLOQ, and finds the
        ''' next record number of any table, with every query running on the caller's connection and
        ''' transaction. Scalar runs one statement whose parameters come as name, value pairs; a
        ''' trailing item without a partner is skipped by the Step 2 loop. GetFolio reads through
        ''' GetFolioOnly and then writes the advanced value, so the read and the write share the
        ''' transaction passed in.
        ''' </summary>
        Private Shared Function Scalar(ByVal Sql As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction, ParamArray NamesAndValues As Object()) As Object
            Using cmd As New SqlCommand(Sql, Connection, Transaction)
                For i As Integer = 0 To NamesAndValues.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(NamesAndValues(i)), NamesAndValues(i + 1))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>The book's next document number (its folio), without taking it.</summary>
        Public Function GetFolioOnly(ByVal BookName As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction) As Integer
            ' The book name is uppercased before the match, and only rows with ESTATUS 'A' count.
            Dim o = Scalar("SELECT FOL_ACT FROM dbCONF_BLOQ WHERE DES_BLOQ = @name AND ESTATUS = 'A'", Connection, Transaction, "@name", UCase(BookName))
            If o Is Nothing OrElse IsDBNull(o) Then Throw New Exception(String.Format("No existe el book {0}", BookName))
            ' A stored folio of 0 or less comes back as 1.
            Return Math.Max(1, CInt(o))
        End Function

        ''' <summary>Takes Count document numbers of the book (advances its folio); returns the first of them.</summary>
        Public Function GetFolio(ByVal BookName As String, ByVal Count As Integer, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction) As Integer
            Dim first As Integer = GetFolioOnly(BookName, Connection, Transaction)
            ' Example: with a stored folio of 7 and Count 3, this stores 10 and returns 7, and the
            ' caller owns 7, 8 and 9.
            Scalar("UPDATE dbCONF_BLOQ SET FOL_ACT = @next WHERE DES_BLOQ = @name AND ESTATUS = 'A'", Connection, Transaction, "@next", first + Count, "@name", UCase(BookName))
            Return first
        End Function

        ''' <summary>One more than the highest NUM_DOC of the table (1 when it is empty).</summary>
        Public Function GetNextId(ByVal TableName As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction) As Integer
            Dim o = Scalar(String.Format("SELECT MAX(NUM_DOC) FROM {0}", TableName), Connection, Transaction)
            ' On an empty table MAX gives NULL, so the result is 0 + 1 = 1; a highest NUM_DOC of
            ' 41 gives 42.
            Return If(o Is Nothing OrElse IsDBNull(o), 0, CInt(o)) + 1
        End Function
    End Class

End Namespace
