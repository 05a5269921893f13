Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>The vouchers an import could not take (book gImportFail), listed by option xGDC360010.</summary>
    Partial Public Class CLS_gImportFail_BAL
        Public Const FailBookName As String = "gImportFail"

        Private Shared Function FailTable() As String
            Return VerifyHeaderBook(FailBookName, "Comprobantes no importados", {"UUID", "Serie", "Folio", "Mensaje"})
        End Function

        ''' <summary>Every failure kept (NUM_DOC, UUID, Serie, Folio, Mensaje).</summary>
        Public Function GetAll() As DataTable
            Return New CLS_BaseDataObject().ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC", FailTable()))
        End Function

        ''' <summary>Discards failure Id (inside the transaction when there is one); returns the rows changed.</summary>
        Public Function Delete(ByVal Id As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @id", FailTable())
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, {"@id"}, {Id})
            Return New CLS_BaseDataObject().ExecuteNonQuery(sql, {"@id"}, {Id})
        End Function
    End Class

End Namespace
