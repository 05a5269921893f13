Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>Reads and writes the classifications of the gAgrupaciones book.</summary>
    Public Class CLS_AgrupacionesDAL
        Inherits CLS_BaseDataObject

        Public Const BookName As String = "gAgrupaciones"

        ''' <summary>
        ''' Looked up again on every call; GetList and Delete both depend on it.
        ''' </summary>
        Public Function HeaderTableName() As String
            Return New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        End Function

        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_AgrupacionesInfo
            ' A NULL ParentId maps to 0; the text columns use ToString, so NULL reads as an empty
            ' string.
            Return New CLS_AgrupacionesInfo With {
                .Id = CInt(Row("NUM_DOC")), .Nombre = Row("Nombre").ToString, .Origen = Row("Origen").ToString,
                .TipoComprobante = Row("TipoComprobante").ToString, .ParentId = If(IsDBNull(Row("ParentId")), 0, CInt(Row("ParentId")))}
        End Function

        ''' <summary>The active classifications matching the condition (all of them with no condition), by number.</summary>
        Public Function GetList(ByVal Where As String, ByVal Names As String(), ByVal Values As Object()) As List(Of CLS_AgrupacionesInfo)
            ' Where is appended as written after NUM_DOC > 0, e.g. "Origen = @o" gives "WHERE
            ' NUM_DOC > 0 AND Origen = @o ORDER BY NUM_DOC"; its parameters must be in Names and
            ' Values. Rows deleted by negation are never returned.
            Dim sql As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0{1} ORDER BY NUM_DOC", HeaderTableName(), If(String.IsNullOrEmpty(Where), "", " AND " & Where))
            Return ExecuteDatatable(sql, Names, Values).Rows.Cast(Of DataRow).Select(AddressOf GetEntityObject).ToList()
        End Function

        ''' <summary>
        ''' Shared by Insert and Update so both write the same four fields; the number is not among
        ''' them.
        ''' </summary>
        Private Shared Function Values(ByVal Info As CLS_AgrupacionesInfo) As List(Of CLS_FieldValues)
            Return New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("Nombre", Info.Nombre, ModEnums.FieldType.String),
                New CLS_FieldValues("ParentId", Info.ParentId, ModEnums.FieldType.Numeric),
                New CLS_FieldValues("Origen", Info.Origen, ModEnums.FieldType.String),
                New CLS_FieldValues("TipoComprobante", Info.TipoComprobante, ModEnums.FieldType.String)}
        End Function

        Public Function Insert(ByVal Info As CLS_AgrupacionesInfo) As Integer
            Return Functions.InsertinBook(BookName, Values(Info), Nothing, ConnectionString)
        End Function

        Public Function Update(ByVal Info As CLS_AgrupacionesInfo) As Integer
            ' Info.Id picks the row that gets the new values.
            Return Functions.UpdateinBook(BookName, Values(Info), Nothing, Info.Id, ConnectionString)
        End Function

        ''' <summary>Deletes the classification the book's way (its number negated), in the transaction; returns the rows changed.</summary>
        Public Function Delete(ByVal Id As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            ' Negating NUM_DOC keeps the row but hides it from every query filtered on NUM_DOC >
            ' 0, e.g. 7 becomes -7. Deleting the same id again matches nothing, because its number
            ' is now negative.
            Dim sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @id", HeaderTableName())
            ' With a transaction, the change commits or rolls back with the caller's other steps;
            ' without one, it runs on this object's connection string.
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, {"@id"}, {Id})
            Return ExecuteNonQuery(sql, {"@id"}, {Id})
        End Function

    End Class

End Namespace
