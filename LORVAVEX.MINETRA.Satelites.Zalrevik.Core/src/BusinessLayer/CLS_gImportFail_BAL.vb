Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>The vouchers an import could not take (book gImportFail), listed by option xGDC360010.</summary>
    Public Class CLS_gImportFail_BAL
        Public Const FailBookName As String = "gImportFail"

        Private Shared Function FailTable() As String
            Return VerifyHeaderBook(FailBookName, "Comprobantes no importados", {"UUID", "Serie", "Folio", "Mensaje"})
        End Function

        ''' <summary>Every failure kept (NUM_DOC, UUID, Serie, Folio, Mensaje).</summary>
        Public Function GetAll() As DataTable
            Return New CLS_BaseDataObject().ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC", FailTable()))
        End Function

        ''' <summary>Keeps the voucher the import could not take, with the reason.</summary>
        Public Function Save(ByVal Info As CLS_gImportFail_Info) As Integer
            FailTable()
            Info.Id = InsertObject(FailBookName, Info, Nothing)
            Return Info.Id
        End Function

        ''' <summary>Discards failure Id (inside the transaction when there is one); returns the rows changed.</summary>
        Public Function Delete(ByVal Id As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Return Discard("NUM_DOC = @v", Id, Transaction)
        End Function

        ''' <summary>Discards the failures kept for the UUID (it was imported after all), in the transaction.</summary>
        Public Function DeleteByUUID(ByVal UUID As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Return Discard("NUM_DOC > 0 AND UUID = @v", UUID, Transaction)
        End Function

        ''' <summary>Marks the failures that fit Condition (with @v as Value) deleted, inside the transaction when there is one.</summary>
        Private Function Discard(ByVal Condition As String, ByVal Value As Object, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE {1}", FailTable(), Condition)
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, {"@v"}, {Value})
            Return New CLS_BaseDataObject().ExecuteNonQuery(sql, {"@v"}, {Value})
        End Function
    End Class

End Namespace
