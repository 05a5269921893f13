Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos

Namespace BusinessLayer

    ''' <summary>The payments complement of a voucher of type P (pago10 of the CFDI 3.3, pago20 of the 4.0): reading it from the file and saving its books.</summary>
    Public Class CLS_ComplementosPagosBAL

        Public Property ConnectionString As String

        ''' <summary>
        ''' These are direct children only, matched by local name, so any namespace prefix works and
        ''' grandchildren are never returned.
        ''' </summary>
        Private Shared Function Children(ByVal Element As XmlElement, ByVal LocalName As String) As IEnumerable(Of XmlElement)
            Return Element.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName = LocalName)
        End Function

        ''' <summary>
        ''' The Pago nodes of the file's payments complement, with their related documents and taxes. Nothing when the file has
        ''' no payments complement. With Impuestos False the taxes of each Pago are left out.
        ''' </summary>
        Public Function GetListPagosFromXML(ByVal FullFileName As String, ByVal Impuestos As Boolean) As List(Of CLS_Pago)
            ' With no resolver, external DTDs and entities named in the file are not fetched while
            ' it loads.
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.Load(FullFileName)
            ' It scans every element in document order and takes the first Pagos whose parent is
            ' Complemento, comparing local names only. Both payment versions' namespaces therefore
            ' match, and a Pagos anywhere else is ignored.
            Dim pagosNode = doc.GetElementsByTagName("*").OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Pagos" AndAlso e.ParentNode IsNot Nothing AndAlso e.ParentNode.LocalName = "Complemento")
            If pagosNode Is Nothing Then Return Nothing
            ' A is shorthand for CLS_IoXMLBAL.Attr, so every attribute below is read the same way.
            Dim A = Function(e As XmlElement, n As String) CLS_IoXMLBAL.Attr(e, n)
            Dim list As New List(Of CLS_Pago)
            ' Each direct Pago child becomes one CLS_Pago, in file order.
            For Each p In Children(pagosNode, "Pago")
                Dim pago As New CLS_Pago With {.FechaPago = A(p, "FechaPago"), .FormaDePagoP = A(p, "FormaDePagoP"), .MonedaP = A(p, "MonedaP"),
                    .TipoCambioP = Dbl(A(p, "TipoCambioP")), .Monto = Dbl(A(p, "Monto")), .NumOperacion = A(p, "NumOperacion"),
                    .RfcEmisorCtaOrd = A(p, "RfcEmisorCtaOrd"), .NomBancoOrdExt = A(p, "NomBancoOrdExt"), .CtaOrdenante = A(p, "CtaOrdenante"),
                    .RfcEmisorCtaBen = A(p, "RfcEmisorCtaBen"), .CtaBeneficiario = A(p, "CtaBeneficiario")}
                For Each d In Children(p, "DoctoRelacionado")
                    ' IdDocumento is upper-cased, so a UUID written in lower case yields the same
                    ' value. NumParcialidad passes through Dbl and then CInt, so a value such as
                    ' "2" ends as 2.
                    pago.Documentos.Add(New CLS_DoctoRelacionado With {.IdDocumento = A(d, "IdDocumento").ToUpper, .Serie = A(d, "Serie"), .Folio = A(d, "Folio"),
                        .MonedaDR = A(d, "MonedaDR"), .TipoCambioDR = Dbl(A(d, "TipoCambioDR")), .MetodoDePagoDR = A(d, "MetodoDePagoDR"),
                        .NumParcialidad = CInt(Dbl(A(d, "NumParcialidad"))), .ImpSaldoAnt = Dbl(A(d, "ImpSaldoAnt")), .ImpPagado = Dbl(A(d, "ImpPagado")),
                        .ImpSaldoInsoluto = Dbl(A(d, "ImpSaldoInsoluto"))})
                Next
                ' With Impuestos False the Impuestos list of each Pago stays empty, but its
                ' documents are still read.
                If Impuestos Then
                    ' Only direct children of the Pago named exactly Impuestos are taken; each one
                    ' becomes a separate CLS_Impuestos.
                    For Each i In Children(p, "Impuestos")
                        Dim imp As New CLS_Impuestos With {.TotalImpuestosRetenidos = Dbl(A(i, "TotalImpuestosRetenidos")), .TotalImpuestosTrasladados = Dbl(A(i, "TotalImpuestosTrasladados"))}
                        ' GetElementsByTagName searches all descendants, so Retencion and Traslado
                        ' nodes inside a wrapper element are found at any depth below this
                        ' Impuestos.
                        For Each r In i.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Retencion")
                            imp.Retenciones.Add(New CLS_Retencion With {.Impuesto = A(r, "Impuesto"), .Importe = Dbl(A(r, "Importe"))})
                        Next
                        For Each t In i.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Traslado")
                            imp.Traslados.Add(New CLS_Traslado With {.Impuesto = A(t, "Impuesto"), .TipoFactor = A(t, "TipoFactor"), .TasaOCuota = Dbl(A(t, "TasaOCuota")), .Importe = Dbl(A(t, "Importe"))})
                        Next
                        pago.Impuestos.Add(imp)
                    Next
                End If
                ' A Pago is added even when it has no related documents.
                list.Add(pago)
            Next
            ' The result is an empty list when the complement has no Pago children, which is
            ' distinct from Nothing when there is no complement at all.
            Return list
        End Function

        ''' <summary>Saves the Pago (ComplementosPagosPago); returns its record number.</summary>
        Public Function Insert2(ByVal Pago As CLS_Pago, ByVal ConnectionString As String) As Integer
            ' Each Insert method writes one object and sets nothing on its children, so any link
            ' between a Pago and its documents or taxes depends on what the caller puts on them
            ' before the call.
            Pago.Id = InsertObject("ComplementosPagosPago", Pago, ConnectionString)
            Return Pago.Id
        End Function

        ''' <summary>Saves a related document of a Pago (ComplementosPagosDoctoRelacionado).</summary>
        Public Function Insert3(ByVal Documento As CLS_DoctoRelacionado, ByVal ConnectionString As String) As Integer
            Documento.Id = InsertObject("ComplementosPagosDoctoRelacionado", Documento, ConnectionString)
            Return Documento.Id
        End Function

        ''' <summary>Saves the taxes node of a Pago (ComplementosPagosImpuestos); returns its record number.</summary>
        Public Function Insert4(ByVal Impuestos As CLS_Impuestos, ByVal ConnectionString As String) As Integer
            Impuestos.Id = InsertObject("ComplementosPagosImpuestos", Impuestos, ConnectionString)
            Return Impuestos.Id
        End Function

        ''' <summary>
        ''' This saves a retention of a Pago's taxes (ComplementosPagosRetencion) and stores its
        ''' record number back on it.
        ''' </summary>
        Public Function Insert5(ByVal Retencion As CLS_Retencion, ByVal ConnectionString As String) As Integer
            Retencion.Id = InsertObject("ComplementosPagosRetencion", Retencion, ConnectionString)
            Return Retencion.Id
        End Function

        ''' <summary>
        ''' This saves a transfer tax of a Pago's taxes (ComplementosPagosTraslado) and stores its
        ''' record number back on it.
        ''' </summary>
        Public Function Insert6(ByVal Traslado As CLS_Traslado, ByVal ConnectionString As String) As Integer
            Traslado.Id = InsertObject("ComplementosPagosTraslado", Traslado, ConnectionString)
            Return Traslado.Id
        End Function

    End Class

End Namespace
