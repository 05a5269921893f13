Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The purchase-order number of the addenda (AddendaNumOrden book).</summary>
    Public Class CLS_AddendaNumOrden_BAL
        Public Function Save(ByVal Info As CLS_AddendaNumOrden_Info) As Integer
            ' InsertObject's record number is stored back on Info before it is returned, so the
            ' caller's object carries its Id as well.
            Info.Id = InsertObject("AddendaNumOrden", Info, Nothing)
            Return Info.Id
        End Function
    End Class

End Namespace
