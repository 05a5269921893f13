Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_IoXMLBAL
        ''' <summary>The RFC of the company the program keeps vouchers for.</summary>
        Private Shared Function CompaniaRfcOrigen() As String
            Return If(New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()?.Rfc, "").Trim.ToUpper
        End Function

        ''' <summary>The origin of a voucher for the company: a payroll complement makes it Recibos de Nómina, a payment Pagos;
        ''' issued by the company Clientes, received Proveedores; "" when it is neither.</summary>
        Private Shared Function OrigenPorRfc(ByVal Complemento As List(Of Xml.XmlElement), ByVal Tipo As String, ByVal RfcEmisor As String, ByVal RfcReceptor As String) As String
            If Tipo = "N" OrElse (Complemento IsNot Nothing AndAlso Complemento.Exists(Function(x) x.LocalName = "Nomina")) Then Return "Recibos de Nómina"
            If Tipo = "P" Then Return "Pagos"
            Dim rfc As String = CompaniaRfcOrigen()
            If String.Equals(If(RfcEmisor, "").Trim, rfc, StringComparison.OrdinalIgnoreCase) Then Return "Clientes"
            If String.Equals(If(RfcReceptor, "").Trim, rfc, StringComparison.OrdinalIgnoreCase) Then Return "Proveedores"
            Return ""
        End Function

        Public Function GetComprobanteOrigen3_3(ByVal Comprobante As cfdv3_3.Comprobante) As String
            Return OrigenPorRfc(Comprobante.Complemento?.Any, Comprobante.TipoDeComprobante.ToString, Comprobante.Emisor?.Rfc, Comprobante.Receptor?.Rfc)
        End Function

        Public Function GetComprobanteOrigen(ByVal Comprobante As cfdv3_2.Comprobante) As String
            Return OrigenPorRfc(Comprobante.Complemento?.Any, "", Comprobante.Emisor?.rfc, Comprobante.Receptor?.rfc)
        End Function
    End Class

End Namespace
