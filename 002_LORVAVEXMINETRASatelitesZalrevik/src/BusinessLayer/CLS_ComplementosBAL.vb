Imports System.Xml
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos

Namespace BusinessLayer

    ''' <summary>Writes a record into a book by name: the simple properties of the object (all but Id) are its columns.</summary>
    Friend Module ComplementosBooks
        Friend Function InsertObject(ByVal BookName As String, ByVal Item As Object, ByVal ConnectionString As String) As Integer
            Dim values As New List(Of CLS_FieldValues)
            For Each p In Item.GetType().GetProperties()
                If p.Name = "Id" OrElse p.GetIndexParameters().Length > 0 Then Continue For
                Dim v = p.GetValue(Item, Nothing)
                If TypeOf v Is String Then
                    values.Add(New CLS_FieldValues(p.Name, v, ModEnums.FieldType.String))
                ElseIf TypeOf v Is Date Then
                    values.Add(New CLS_FieldValues(p.Name, If(CDate(v) = Date.MinValue, Nothing, CDate(v).ToString("s")), ModEnums.FieldType.String))
                ElseIf p.PropertyType.IsValueType Then
                    values.Add(New CLS_FieldValues(p.Name, If(TypeOf v Is Boolean, If(CBool(v), 1, 0), v), ModEnums.FieldType.Numeric))
                End If
            Next
            Return Functions.InsertinBook(BookName, values, Nothing, ConnectionString)
        End Function

        Friend Function Dbl(ByVal Text As String) As Double
            Return CLS_IoXMLBAL.Amount(Text)
        End Function
    End Module

    ''' <summary>The payments complement (pago10) of the CFDI 3.3 of type P: reading it from the file and saving its books.</summary>
    Public Class CLS_ComplementosPagosBAL

        Public Property ConnectionString As String

        Private Shared Function Children(ByVal Element As XmlElement, ByVal LocalName As String) As IEnumerable(Of XmlElement)
            Return Element.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName = LocalName)
        End Function

        ''' <summary>
        ''' The Pago nodes of the file's payments complement, with their related documents and taxes. Nothing when the file has
        ''' no payments complement. With Impuestos False the taxes of each Pago are left out.
        ''' </summary>
        Public Function GetListPagosFromXML(ByVal FullFileName As String, ByVal Impuestos As Boolean) As List(Of CLS_Pago)
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.Load(FullFileName)
            Dim pagosNode = doc.GetElementsByTagName("*").OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Pagos" AndAlso e.ParentNode IsNot Nothing AndAlso e.ParentNode.LocalName = "Complemento")
            If pagosNode Is Nothing Then Return Nothing
            Dim A = Function(e As XmlElement, n As String) CLS_IoXMLBAL.Attr(e, n)
            Dim list As New List(Of CLS_Pago)
            For Each p In Children(pagosNode, "Pago")
                Dim pago As New CLS_Pago With {.FechaPago = A(p, "FechaPago"), .FormaDePagoP = A(p, "FormaDePagoP"), .MonedaP = A(p, "MonedaP"),
                    .TipoCambioP = Dbl(A(p, "TipoCambioP")), .Monto = Dbl(A(p, "Monto")), .NumOperacion = A(p, "NumOperacion"),
                    .RfcEmisorCtaOrd = A(p, "RfcEmisorCtaOrd"), .NomBancoOrdExt = A(p, "NomBancoOrdExt"), .CtaOrdenante = A(p, "CtaOrdenante"),
                    .RfcEmisorCtaBen = A(p, "RfcEmisorCtaBen"), .CtaBeneficiario = A(p, "CtaBeneficiario")}
                For Each d In Children(p, "DoctoRelacionado")
                    pago.Documentos.Add(New CLS_DoctoRelacionado With {.IdDocumento = A(d, "IdDocumento").ToUpper, .Serie = A(d, "Serie"), .Folio = A(d, "Folio"),
                        .MonedaDR = A(d, "MonedaDR"), .TipoCambioDR = Dbl(A(d, "TipoCambioDR")), .MetodoDePagoDR = A(d, "MetodoDePagoDR"),
                        .NumParcialidad = CInt(Dbl(A(d, "NumParcialidad"))), .ImpSaldoAnt = Dbl(A(d, "ImpSaldoAnt")), .ImpPagado = Dbl(A(d, "ImpPagado")),
                        .ImpSaldoInsoluto = Dbl(A(d, "ImpSaldoInsoluto"))})
                Next
                If Impuestos Then
                    For Each i In Children(p, "Impuestos")
                        Dim imp As New CLS_Impuestos With {.TotalImpuestosRetenidos = Dbl(A(i, "TotalImpuestosRetenidos")), .TotalImpuestosTrasladados = Dbl(A(i, "TotalImpuestosTrasladados"))}
                        For Each r In i.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Retencion")
                            imp.Retenciones.Add(New CLS_Retencion With {.Impuesto = A(r, "Impuesto"), .Importe = Dbl(A(r, "Importe"))})
                        Next
                        For Each t In i.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Traslado")
                            imp.Traslados.Add(New CLS_Traslado With {.Impuesto = A(t, "Impuesto"), .TipoFactor = A(t, "TipoFactor"), .TasaOCuota = Dbl(A(t, "TasaOCuota")), .Importe = Dbl(A(t, "Importe"))})
                        Next
                        pago.Impuestos.Add(imp)
                    Next
                End If
                list.Add(pago)
            Next
            Return list
        End Function

        ''' <summary>Saves the Pago (ComplementosPagosPago); returns its record number.</summary>
        Public Function Insert2(ByVal Pago As CLS_Pago, ByVal ConnectionString As String) As Integer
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

        Public Function Insert5(ByVal Retencion As CLS_Retencion, ByVal ConnectionString As String) As Integer
            Retencion.Id = InsertObject("ComplementosPagosRetencion", Retencion, ConnectionString)
            Return Retencion.Id
        End Function

        Public Function Insert6(ByVal Traslado As CLS_Traslado, ByVal ConnectionString As String) As Integer
            Traslado.Id = InsertObject("ComplementosPagosTraslado", Traslado, ConnectionString)
            Return Traslado.Id
        End Function

    End Class

    ''' <summary>The foreign-trade complement of the vouchers: books gComercioExterior, gComercioExteriorMercancia, gMercanciaDescripcionEspecifica.</summary>
    Public Class CLS_gComercioExteriorBAL

        Public Property ConnectionString As String

        Private Shared Function BookOf(ByVal Kind As String) As String
            Select Case Kind
                Case "Mercancia" : Return "gComercioExteriorMercancia"
                Case "DescripcionEspecifica" : Return "gMercanciaDescripcionEspecifica"
                Case Else : Return "gComercioExterior"
            End Select
        End Function

        ''' <summary>Deletes the records of a kind (ComercioExterior, Mercancia, DescripcionEspecifica) that belong to the record OperacionId.</summary>
        Public Function DeleteComercioExterior(ByVal Kind As String, ByVal OperacionId As Integer) As Integer
            Dim dal As New CLS_gMaestraDAL With {.ConnectionString = ConnectionString}
            Dim table = New CoreFoundation.eBook.DataLayer.CLS_MAESTRA With {.ConnectionString = dal.ConnectionString}.GetHeaderTableName(BookOf(Kind))
            If String.IsNullOrEmpty(table) Then Return 0
            Return dal.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE OperacionId = @id", table), {"@id"}, {OperacionId})
        End Function

        ''' <summary>Saves the complement of the gMaestra record MaestraId; returns its record number.</summary>
        Public Function Save_ComercioExterior(ByVal Info As CLS_ComercioExteriorInfo, ByVal MaestraId As Integer) As Integer
            Info.OperacionId = MaestraId
            Info.Id = InsertObject("gComercioExterior", Info, ConnectionString)
            Return Info.Id
        End Function

        ''' <summary>Saves a Mercancia of the complement ComercioExteriorId; returns its record number.</summary>
        Public Function Save_Mercancia(ByVal Info As CLS_Mercancia, ByVal ComercioExteriorId As Integer) As Integer
            Info.OperacionId = ComercioExteriorId
            Info.Id = InsertObject("gComercioExteriorMercancia", Info, ConnectionString)
            Return Info.Id
        End Function

        Public Function Save_DescripcionEspecifica(ByVal Info As CLS_DescripcionEspecifica, ByVal MercanciaId As Integer) As Integer
            Info.OperacionId = MercanciaId
            Info.Id = InsertObject("gMercanciaDescripcionEspecifica", Info, ConnectionString)
            Return Info.Id
        End Function

        ''' <summary>The foreign-trade complement of the XML text (an empty list when it has none).</summary>
        Public Shared Function FromXml(ByVal Xml As String) As List(Of CLS_ComercioExteriorInfo)
            Dim list As New List(Of CLS_ComercioExteriorInfo)
            If String.IsNullOrEmpty(Xml) Then Return list
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.LoadXml(Xml)
            Dim A = Function(e As XmlElement, n As String) CLS_IoXMLBAL.Attr(e, n)
            For Each ce In doc.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "ComercioExterior")
                Dim info As New CLS_ComercioExteriorInfo With {.Version = A(ce, "Version"), .TipoOperacion = A(ce, "TipoOperacion"), .ClaveDePedimento = A(ce, "ClaveDePedimento"),
                    .CertificadoOrigen = A(ce, "CertificadoOrigen"), .Incoterm = A(ce, "Incoterm"), .Subdivision = A(ce, "Subdivision"),
                    .TipoCambioUSD = Dbl(A(ce, "TipoCambioUSD")), .TotalUSD = Dbl(A(ce, "TotalUSD"))}
                For Each m In ce.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Mercancia")
                    Dim mer As New CLS_Mercancia With {.NoIdentificacion = A(m, "NoIdentificacion"), .FraccionArancelaria = A(m, "FraccionArancelaria"),
                        .CantidadAduana = Dbl(A(m, "CantidadAduana")), .UnidadAduana = A(m, "UnidadAduana"), .ValorUnitarioAduana = Dbl(A(m, "ValorUnitarioAduana")),
                        .ValorDolares = Dbl(A(m, "ValorDolares"))}
                    For Each d In m.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName = "DescripcionesEspecificas")
                        mer.DescripcionesEspecificas.Add(New CLS_DescripcionEspecifica With {.Marca = A(d, "Marca"), .Modelo = A(d, "Modelo"), .SubModelo = A(d, "SubModelo"), .NumeroSerie = A(d, "NumeroSerie")})
                    Next
                    info.Mercancias.Add(mer)
                Next
                list.Add(info)
            Next
            Return list
        End Function

    End Class

End Namespace

Namespace BusinessLayer.Complementos

    ''' <summary>The payments received and made (ComplementosPagosPago book), as the views of options GJ… show them.</summary>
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
