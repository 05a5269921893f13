Imports System.Data.SqlClient

Namespace BusinessLayer

    Partial Public Class CLS_gMaestraBAL
        ''' <summary>#UUIDExistentes: the UUIDs an overwriting import replaces (local to the transaction's connection).</summary>
        Public Sub CreateTableUUIDS_TMP(ByVal Transaction As SqlTransaction)
            Run("CREATE TABLE #UUIDExistentes (UUID nvarchar(50))", Transaction)
        End Sub

        ''' <summary>
        ''' Deletes the vouchers whose UUID is in #UUIDExistentes with their rows in the books the import writes: the
        ''' gComprobante header and lines, the taxes, the payments and their documents (keyed to the gMaestra record),
        ''' the product taxes (keyed to the UUID), and last the gMaestra record. A book not created yet is skipped.
        ''' </summary>
        Public Sub ExecDeleteUUIDs(ByVal Transaction As SqlTransaction)
            Dim m As New CoreFoundation.eBook.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim maestra = Dal().HeaderTableName(), comprobante = m.GetHeaderTableName(DataLayer.CLS_gComprobanteDAL.BookName), pagos = m.GetHeaderTableName("ComplementosPagosPago")
            Dim uuids = "(SELECT UUID FROM #UUIDExistentes)", ids = String.Format("(SELECT NUM_DOC FROM {0} WHERE uuid IN (SELECT UUID FROM #UUIDExistentes))", maestra)
            Dim deletes = {
                {m.GetDetailTableName(DataLayer.CLS_gComprobanteDAL.BookName), String.Format("NUM_DOC IN (SELECT NUM_DOC FROM {0} WHERE UUID IN {1})", comprobante, uuids)},
                {comprobante, "UUID IN " & uuids},
                {m.GetHeaderTableName(DataLayer.CLS_gImpuestosDAL.TrasladosBook), "OperacionId IN " & ids},
                {m.GetHeaderTableName(DataLayer.CLS_gImpuestosDAL.RetencionesBook), "OperacionId IN " & ids},
                {m.GetHeaderTableName("ComplementosPagosDoctoRelacionado"), String.Format("OperacionId IN (SELECT NUM_DOC FROM {0} WHERE OperacionId IN {1})", pagos, ids)},
                {pagos, "OperacionId IN " & ids},
                {m.GetHeaderTableName(CLS_ImpuestoProducto_BAL.BookName), "UUIDMaestra IN " & uuids},
                {maestra, "uuid IN " & uuids}}
            For i As Integer = 0 To deletes.GetLength(0) - 1
                If Not String.IsNullOrEmpty(deletes(i, 0)) Then Run(String.Format("DELETE FROM {0} WHERE {1}", deletes(i, 0), deletes(i, 1)), Transaction)
            Next
        End Sub

        Public Sub DROPTableUUIDS_TMP(ByVal Transaction As SqlTransaction)
            Run("DROP TABLE #UUIDExistentes", Transaction)
        End Sub

        Private Shared Sub Run(ByVal Sql As String, ByVal Transaction As SqlTransaction)
            Using cmd As New SqlCommand(Sql, Transaction.Connection, Transaction)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
