Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT

Namespace DataLayer.DIOT

    ''' <summary>The third-party (supplier) accounts of the DIOT, by origin of the chart (gCuentasTerceros book).</summary>
    Public Class CLS_CuentasTerceros_DAL
        Inherits CLS_BaseDataObject

        ''' <summary>
        ''' Reads, soft-deletes and adds the supplier accounts of one origin in the gCuentasTerceros
        ''' book, whose header table Table looks up through CLS_MAESTRA on each call. Deleting
        ''' negates NUM_DOC instead of removing rows, and reading keeps only NUM_DOC &gt; 0, so
        ''' deleted accounts drop out of GetByOrigen. DeleteByOrigen and Insert both take an
        ''' optional transaction, so an origin's accounts can be replaced as one unit.
        ''' </summary>
        Public Const BookName As String = "gCuentasTerceros"

        Private Function Table() As String
            Return New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        End Function

        Public Function GetByOrigen(ByVal Origen As String) As DataTable
            Return ExecuteDatatable(String.Format("SELECT NUM_DOC, NumeroCuenta, Origen FROM {0} WHERE NUM_DOC > 0 AND Origen = @o ORDER BY NumeroCuenta", Table()), {"@o"}, {Origen})
        End Function

        Public Function DeleteByOrigen(ByVal Origen As String, Optional ByVal Transaction As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction = Nothing) As Integer
            ' Example: NUM_DOC 12 becomes -12. The NUM_DOC > 0 filter stops a second delete from
            ' turning it back to 12.
            Dim sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC > 0 AND Origen = @o", Table())
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, {"@o"}, {Origen})
            Return ExecuteNonQuery(sql, {"@o"}, {Origen})
        End Function

        Public Function Insert(ByVal Info As CLS_CuentasTerceros_Info, Optional ByVal Transaction As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction = Nothing) As Integer
            ' These pairs carry no field-type tag, unlike the tagged pairs of gMaestra.
            Return Functions.InsertinBook(BookName, New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("NumeroCuenta", Info.NumeroCuenta), New CLS_FieldValues("Origen", Info.Origen)}, Transaction, ConnectionString)
        End Function

    End Class

End Namespace
