Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The companies whose vouchers an import sends to their own database (RFC → connection string).</summary>
    Public Class CLS_ComConBAL

        ''' <summary>
        ''' This is the book name that CLS_MAESTRA resolves to the physical header table read below.
        ''' </summary>
        Public Const BookName As String = "gComCon"
        Public Property ConnectionString As String

        ''' <summary>Every company with its connection.</summary>
        Public Function GetEntityObjects() As List(Of CLS_CompConInfo)
            ' The data object only runs the query with the caller's connection string. The table
            ' name is looked up separately, because the book's physical table is not named
            ' gComCon.
            Dim db As New CLS_BaseDataObject With {.ConnectionString = ConnectionString}
            Dim table As String = New CLS_MAESTRA With {.ConnectionString = db.ConnectionString}.GetHeaderTableName(BookName)
            ' Only rows with a positive NUM_DOC are read, in number order. The RFC is trimmed of
            ' padding, while the connection string is kept exactly as stored.
            Return db.ExecuteDatatable(String.Format("SELECT NUM_DOC, RFC, Conn FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC", table)).Rows.Cast(Of DataRow).Select(
                Function(r) New CLS_CompConInfo With {.ID = CInt(r("NUM_DOC")), .RFC = r("RFC").ToString.Trim, .Conn = r("Conn").ToString}).ToList()
        End Function

    End Class

End Namespace
