Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_IoXMLBAL
        ''' <summary>The RFC of the company the program keeps vouchers for.</summary>
        Private Shared Function CompaniaRfcOrigen() As String
            Return If(New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()?.Rfc, "").Trim.ToUpper
        End Function

        ''' <summary>The origin of a voucher for the company of RFC RfcCompania: a payroll complement makes it Recibos de Nómina;
        ''' issued by the company Clientes, received Proveedores; "" when it is neither.</summary>
        Private Shared Function OrigenPorRfc(ByVal Complemento As List(Of Xml.XmlElement), ByVal Tipo As String, ByVal RfcEmisor As String, ByVal RfcReceptor As String, ByVal RfcCompania As String) As String
            If Tipo = "N" OrElse (Complemento IsNot Nothing AndAlso Complemento.Exists(Function(x) x.LocalName = "Nomina")) Then Return "Recibos de Nómina"
            If String.Equals(If(RfcEmisor, "").Trim, RfcCompania, StringComparison.OrdinalIgnoreCase) Then Return "Clientes"
            If String.Equals(If(RfcReceptor, "").Trim, RfcCompania, StringComparison.OrdinalIgnoreCase) Then Return "Proveedores"
            Return ""
        End Function

        ''' <summary>The origin of a voucher file's Comprobante element for the company of RFC RfcCompania.</summary>
        Private Shared Function OrigenPorRfc(ByVal Comprobante As Xml.XmlElement, ByVal RfcCompania As String) As String
            Return OrigenPorRfc(Comprobante.ChildNodes.OfType(Of Xml.XmlElement).Where(Function(e) e.LocalName = "Complemento").SelectMany(Function(e) e.ChildNodes.OfType(Of Xml.XmlElement)).ToList(),
                                Attr(Comprobante, "TipoDeComprobante"), Attr(Child(Comprobante, "Emisor"), "rfc"), Attr(Child(Comprobante, "Receptor"), "rfc"), RfcCompania)
        End Function

        Public Function GetComprobanteOrigen3_3(ByVal Comprobante As cfdv3_3.Comprobante) As String
            Return OrigenPorRfc(Comprobante.Complemento?.Any, Comprobante.TipoDeComprobante.ToString, Comprobante.Emisor?.Rfc, Comprobante.Receptor?.Rfc, CompaniaRfcOrigen())
        End Function

        Public Function GetComprobanteOrigen(ByVal Comprobante As cfdv3_2.Comprobante) As String
            Return OrigenPorRfc(Comprobante.Complemento?.Any, "", Comprobante.Emisor?.rfc, Comprobante.Receptor?.rfc, CompaniaRfcOrigen())
        End Function
    End Class

End Namespace
