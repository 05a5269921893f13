Imports System.Xml
Imports System.Xml.Serialization

Namespace EntityObjects.cfdv3_2

    ''' <summary>A CFDI 3.2 (namespace http://www.sat.gob.mx/cfd/3, lower-case attributes), read from its XML with XmlSerializer.</summary>
    <XmlRoot([Namespace]:="http://www.sat.gob.mx/cfd/3", IsNullable:=False), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class Comprobante

        ''' <summary>
        ''' Child elements are matched by property name. Because of these initializers, a document
        ''' with no Emisor, Receptor, Impuestos or Complemento element still yields empty objects
        ''' rather than Nothing. The import form relies on this when it passes the model it did not
        ''' load to the tax readers.
        ''' </summary>
        Public Property Emisor As New ComprobanteEmisor
        Public Property Receptor As New ComprobanteReceptor
        ''' <summary>
        ''' Items are read from Concepto children inside a Conceptos wrapper. With no wrapper the
        ''' list stays empty, so loops need no null check, but indexing element 0 still needs at
        ''' least one concept.
        ''' </summary>
        <XmlArray("Conceptos"), XmlArrayItem("Concepto")> Public Property Conceptos As New List(Of ComprobanteConcepto)
        Public Property Impuestos As New ComprobanteImpuestos
        Public Property Complemento As New ComprobanteComplemento

        ''' <summary>
        ''' This is only a default for new objects; when the attribute is present, deserialization
        ''' overwrites it with the file's text.
        ''' </summary>
        <XmlAttribute()> Public Property version As String = "3.2"
        <XmlAttribute()> Public Property serie As String
        <XmlAttribute()> Public Property folio As String
        <XmlAttribute()> Public Property fecha As String
        <XmlAttribute()> Public Property sello As String
        <XmlAttribute()> Public Property formaDePago As String
        <XmlAttribute()> Public Property noCertificado As String
        <XmlAttribute()> Public Property certificado As String
        <XmlAttribute()> Public Property condicionesDePago As String
        ''' <summary>
        ''' Decimal attributes are parsed in XML Schema format, so the separator is a dot whatever
        ''' the current culture. An absent attribute leaves 0, which cannot be told apart from an
        ''' explicit zero. Text that is not a number makes Deserialize throw
        ''' InvalidOperationException.
        ''' </summary>
        <XmlAttribute()> Public Property subTotal As Decimal
        <XmlAttribute()> Public Property descuento As Decimal
        ''' <summary>
        ''' This is text here, while the 3.3 model types it as Decimal. The payroll copy in the
        ''' import form fills it from the 3.3 value with ToString().
        ''' </summary>
        <XmlAttribute()> Public Property TipoCambio As String
        <XmlAttribute()> Public Property Moneda As String
        <XmlAttribute()> Public Property total As Decimal
        <XmlAttribute()> Public Property tipoDeComprobante As String
        <XmlAttribute()> Public Property metodoDePago As String
        <XmlAttribute()> Public Property LugarExpedicion As String
        <XmlAttribute()> Public Property NumCtaPago As String

        ''' <summary>
        ''' Shared by all calls and built on first use, because constructing an XmlSerializer
        ''' generates serialization code, which is the costly step. This cache is separate from the
        ''' 3.3 model's.
        ''' </summary>
        Private Shared sSerializer As XmlSerializer

        Private Shared ReadOnly Property Serializer As XmlSerializer
            Get
                If sSerializer Is Nothing Then sSerializer = New XmlSerializer(GetType(Comprobante))
                Return sSerializer
            End Get
        End Property

        ''' <summary>The voucher whose XML is the text.</summary>
        Public Shared Function Deserialize(ByVal Xml As String) As Comprobante
            Using reader As New IO.StringReader(Xml)
                ' The root must be a Comprobante element in the CFD 3 namespace, or Deserialize
                ' throws InvalidOperationException. Because DTD processing is prohibited, a
                ' DOCTYPE raises an error instead of being expanded, and with no resolver nothing
                ' outside the string is fetched.
                Return CType(Serializer.Deserialize(XmlReader.Create(reader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})), Comprobante)
            End Using
        End Function

        ''' <summary>The voucher in the file.</summary>
        Public Shared Function LoadFromFile(ByVal FileName As String) As Comprobante
            ' ReadAllText takes the encoding from a byte-order mark and otherwise decodes as
            ' UTF-8. The parser then receives decoded text, so the encoding named in the XML
            ' declaration is not applied.
            Return Deserialize(IO.File.ReadAllText(FileName))
        End Function

    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteEmisor
        ''' <summary>
        ''' No initializer, so this stays Nothing when the issuer has no DomicilioFiscal element.
        ''' </summary>
        Public Property DomicilioFiscal As t_UbicacionFiscal
        <XmlAttribute()> Public Property rfc As String
        <XmlAttribute()> Public Property nombre As String
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteReceptor
        ''' <summary>
        ''' Also Nothing when absent. The import form creates one filled with empty strings when it
        ''' copies a 3.3 receiver into this model.
        ''' </summary>
        Public Property Domicilio As t_Ubicacion
        <XmlAttribute()> Public Property rfc As String
        <XmlAttribute()> Public Property nombre As String
    End Class

    ''' <summary>An address (t_Ubicacion of the 3.2 schema).</summary>
    <XmlType([Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class t_Ubicacion
        ''' <summary>
        ''' Every attribute is a String, so an absent one stays Nothing rather than empty.
        ''' </summary>
        <XmlAttribute()> Public Property calle As String
        <XmlAttribute()> Public Property noExterior As String
        <XmlAttribute()> Public Property noInterior As String
        <XmlAttribute()> Public Property colonia As String
        <XmlAttribute()> Public Property localidad As String
        <XmlAttribute()> Public Property referencia As String
        <XmlAttribute()> Public Property municipio As String
        <XmlAttribute()> Public Property estado As String
        <XmlAttribute()> Public Property pais As String
        <XmlAttribute()> Public Property codigoPostal As String
    End Class

    ''' <summary>The tax address of the issuer (t_UbicacionFiscal of the 3.2 schema).</summary>
    <XmlType([Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class t_UbicacionFiscal
        <XmlAttribute()> Public Property calle As String
        <XmlAttribute()> Public Property noExterior As String
        <XmlAttribute()> Public Property noInterior As String
        <XmlAttribute()> Public Property colonia As String
        <XmlAttribute()> Public Property localidad As String
        <XmlAttribute()> Public Property referencia As String
        <XmlAttribute()> Public Property municipio As String
        <XmlAttribute()> Public Property estado As String
        <XmlAttribute()> Public Property pais As String
        <XmlAttribute()> Public Property codigoPostal As String
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteConcepto
        <XmlAttribute()> Public Property cantidad As Decimal
        <XmlAttribute()> Public Property unidad As String
        <XmlAttribute()> Public Property noIdentificacion As String
        <XmlAttribute()> Public Property descripcion As String
        <XmlAttribute()> Public Property valorUnitario As Decimal
        <XmlAttribute()> Public Property importe As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteImpuestos
        ''' <summary>
        ''' Each list reads the children of its wrapper element, and a missing Retenciones or
        ''' Traslados wrapper gives an empty list.
        ''' </summary>
        <XmlArray("Retenciones"), XmlArrayItem("Retencion")> Public Property Retenciones As New List(Of ComprobanteImpuestosRetencion)
        <XmlArray("Traslados"), XmlArrayItem("Traslado")> Public Property Traslados As New List(Of ComprobanteImpuestosTraslado)
        ''' <summary>
        ''' Taken from the attributes as written rather than summed from the lists above; 0 when
        ''' absent.
        ''' </summary>
        <XmlAttribute()> Public Property totalImpuestosRetenidos As Decimal
        <XmlAttribute()> Public Property totalImpuestosTrasladados As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteImpuestosRetencion
        <XmlAttribute()> Public Property impuesto As String
        <XmlAttribute()> Public Property importe As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute()> Public Property impuesto As String
        <XmlAttribute()> Public Property tasa As Decimal
        <XmlAttribute()> Public Property importe As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteComplemento
        ''' <summary>
        ''' Complemento has no other mapped members, so XmlAnyElement collects every child element,
        ''' whatever its namespace, as a raw XmlElement. The import form reuses this list when it
        ''' reshapes a 3.3 payroll into this model.
        ''' </summary>
        <XmlAnyElement()> Public Property Any As New List(Of XmlElement)
    End Class

End Namespace
