Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Digitalizador

Namespace BusinessLayer.Digitalizador

    ''' <summary>Notes of a voucher (DocId), book gNotas.</summary>
    Public Class CLS_gNotasBAL
        ''' <summary>
        ''' Each call builds a new data object bound to the given connection string, so Save, Delete
        ''' and GetListNote never share one.
        ''' </summary>
        Private Function Dal(ByVal Cs As String) As DataLayer.CLS_DiotocTables
            Return New DataLayer.CLS_DiotocTables With {.ConnectionString = Cs}
        End Function

        ''' <summary>
        ''' Resolved through CLS_DiotocTables.Table on every call: the gNotas book's header table
        ''' when one is found, otherwise a plain gNotas table with Nota and DocId columns, created
        ''' when missing.
        ''' </summary>
        Private Function TableName(ByVal d As DataLayer.CLS_DiotocTables) As String
            Return d.Table("gNotas", "Nota NVARCHAR(MAX), DocId INT")
        End Function

        Public Function Save(ByVal Info As CLS_gNotasInfo, ByVal Cs As String) As Integer
            Dim d = Dal(Cs)
            ' FHA_ALTA takes the server's clock; USUARIO gets the current user's initials, or an
            ' empty string when no user is set.
            Return d.ExecuteNonQuery(String.Format("INSERT INTO {0} (FHA_ALTA, USUARIO, Nota, DocId) VALUES (GETDATE(), @u, @n, @doc)", TableName(d)),
                {"@u", "@n", "@doc"}, {If(PROCNASA.GLOBAL.gUsuario Is Nothing, "", PROCNASA.GLOBAL.gUsuario.Iniciales), Info.Nota, Info.DocId})
        End Function

        Public Function Delete(ByVal Id As Integer, ByVal Cs As String) As Integer
            Dim d = Dal(Cs)
            ' Id is the note's own NUM_DOC, not the voucher's DocId.
            Return d.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE NUM_DOC = @id", TableName(d)), {"@id"}, {Id})
        End Function

        Public Function GetListNote(ByVal DocId As Double, ByVal Cs As String) As DataTable
            Dim d = Dal(Cs)
            ' Only the notes of that voucher come back, oldest number first.
            Return d.ExecuteDatatable(String.Format("SELECT NUM_DOC, FHA_ALTA, USUARIO, Nota FROM {0} WHERE DocId = @doc ORDER BY NUM_DOC", TableName(d)), {"@doc"}, {DocId})
        End Function
    End Class

End Namespace
