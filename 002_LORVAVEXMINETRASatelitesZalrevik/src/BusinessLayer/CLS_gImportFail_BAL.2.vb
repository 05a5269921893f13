Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    Partial Public Class CLS_gImportFail_BAL
        ''' <summary>Keeps the voucher the import could not take, with the reason.</summary>
        Public Function Save(ByVal Info As CLS_gImportFail_Info) As Integer
            FailTable()
            Info.Id = InsertObject(FailBookName, Info, Nothing)
            Return Info.Id
        End Function

        ''' <summary>Discards the failures kept for the UUID (it was imported after all), in the transaction.</summary>
        Public Function DeleteByUUID(ByVal UUID As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC > 0 AND UUID = @u", FailTable())
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, {"@u"}, {UUID})
            Return New CLS_BaseDataObject().ExecuteNonQuery(sql, {"@u"}, {UUID})
        End Function
    End Class

End Namespace
