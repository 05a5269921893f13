Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer

Namespace BusinessLayer.Complementos

    ''' <summary>The payments received and made (ComplementosPagosPago book), as the views of options GBA (suppliers) and GBB (clients) show them.</summary>
    Public Class CLS_RecepcionPagosBAL

        ''' <summary>
        ''' The saved view (subset) of the payments of an origin (Proveedores or Clientes), created the first time it is asked
        ''' for: the payments whose gMaestra voucher has that origin.
        ''' </summary>
        Public Function GetOrCreateSubsetGenericPagosProveedoresClientes(ByVal Id As Integer, ByVal Origen As String) As CLS_SubsetInfo
            Dim book = New CLS_Book().GetBook("ComplementosPagosPago")
            If book Is Nothing Then Throw New Exception("No existe el book ComplementosPagosPago")
            Dim maestra As String = New CLS_gMaestraDAL().HeaderTableName()
            Return GetOrCreateBookSubset("ZALREVIK_PAGOS_" & Origen.ToUpper, "Pagos " & Origen, book,
                String.Format("OperacionId IN (SELECT NUM_DOC FROM {0} WHERE Origen = '{1}')", maestra, If(Origen = "Clientes", "Clientes", "Proveedores")))
        End Function

    End Class

End Namespace
