Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

Namespace DataLayer

    ''' <summary>Plain tables of the DIOT and the digitizer, named after their book (created on first use when the book is not there).</summary>
    Public Class CLS_DiotocTables
        Inherits CLS_BaseDataObject

        ''' <summary>The header table of the book, or a table of that name with the given columns.</summary>
        Public Function Table(ByVal BookName As String, ByVal Columns As String) As String
            Dim t = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            If Not String.IsNullOrEmpty(t) Then Return t
            If CInt(ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @t", {"@t"}, {BookName})) = 0 Then
                ExecuteNonQuery(String.Format("CREATE TABLE {0} (NUM_DOC INT IDENTITY(1,1) PRIMARY KEY, FHA_ALTA DATETIME, USUARIO NVARCHAR(50), {1})", BookName, Columns))
            End If
            Return BookName
        End Function
    End Class

End Namespace
