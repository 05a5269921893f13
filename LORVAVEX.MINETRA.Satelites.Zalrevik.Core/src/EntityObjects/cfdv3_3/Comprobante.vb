Imports System.Xml
Imports System.Xml.Serialization

Namespace EntityObjects.cfdv3_3

    ''' <summary>Voucher type of a CFDI 3.3 (catalogue c_TipoDeComprobante).</summary>
    <XmlType([Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Enum c_TipoDeComprobante
        ''' <summary>
        ''' Members are matched to the TipoDeComprobante attribute by name, so the text must be
        ''' exactly one of these letters. Any other value makes Deserialize throw
        ''' InvalidOperationException.
        ''' </summary>
        I
        E
        T
        N
        P
    End Enum

    ''' <summary>A CFDI 3.3 (namespace http://www.sat.gob.mx/cfd/3), read from its XML with XmlSerializer.</summary>
    <XmlRoot([Namespace]:="http://www.sat.gob.mx/cfd/3", IsNullable:=False), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class Comprobante

        ''' <summary>
        ''' As in the 3.2 model, these initializers leave empty objects and lists when an element is
        ''' missing.
        ''' </summary>
        Public Property Emisor As New ComprobanteEmisor
        Public Property Receptor As New ComprobanteReceptor
        <XmlArray("Conceptos"), XmlArrayItem("Concepto")> Public Property Conceptos As New List(Of ComprobanteConcepto)
        Public Property Impuestos As New ComprobanteImpuestos
        Public Property Complemento As New ComprobanteComplemento
        ''' <summary>
        ''' No initializer, so Addenda is Nothing for documents that carry none.
        ''' </summary>
        Public Property Addenda As ComprobanteAddenda

        ''' <summary>
        ''' Only a default. The import form chooses between the 3.3 and 3.2 models from the version
        ''' stored in its row, not from this property.
        ''' </summary>
        <XmlAttribute()> Public Property Version As String = "3.3"
        <XmlAttribute()> Public Property Serie As String
        <XmlAttribute()> Public Property Folio As String
        <XmlAttribute()> Public Property Fecha As String
        <XmlAttribute()> Public Property Sello As String
        <XmlAttribute()> Public Property FormaPago As String
        <XmlAttribute()> Public Property NoCertificado As String
        <XmlAttribute()> Public Property Certificado As String
        <XmlAttribute()> Public Property CondicionesDePago As String
        <XmlAttribute()> Public Property SubTotal As Decimal
        <XmlAttribute()> Public Property Descuento As Decimal
        <XmlAttribute()> Public Property Moneda As String
        ''' <summary>
        ''' Decimal here, and 0 when absent. The payroll copy into the 3.2 model calls ToString(),
        ''' which formats with the current culture.
        ''' </summary>
        <XmlAttribute()> Public Property TipoCambio As Decimal
        <XmlAttribute()> Public Property Total As Decimal
        ''' <summary>
        ''' An absent attribute leaves I, the enum's first member, because its underlying value is
        ''' 0.
        ''' </summary>
        <XmlAttribute()> Public Property TipoDeComprobante As c_TipoDeComprobante
        <XmlAttribute()> Public Property MetodoPago As String
        <XmlAttribute()> Public Property LugarExpedicion As String

        Private Shared sSerializer As XmlSerializer

        ''' <summary>
        ''' Cached per class, separately from the 3.2 serializer, and created on first use because
        ''' building an XmlSerializer is costly.
        ''' </summary>
        Private Shared ReadOnly Property Serializer As XmlSerializer
            Get
                If sSerializer Is Nothing Then sSerializer = New XmlSerializer(GetType(Comprobante))
                Return sSerializer
            End Get
        End Property

        ''' <summary>The voucher whose XML is the text.</summary>
        Public Shared Function Deserialize(ByVal Xml As String) As Comprobante
            Using reader As New IO.StringReader(Xml)
                ' Any DOCTYPE raises an error, and nothing external is fetched. A root other than
                ' Comprobante in the CFD 3 namespace makes Deserialize throw
                ' InvalidOperationException.
                Return CType(Serializer.Deserialize(XmlReader.Create(reader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})), Comprobante)
            End Using
        End Function

        ''' <summary>The voucher in the file (read as UTF-8 unless the file says otherwise).</summary>
        Public Shared Function LoadFromFile(ByVal FileName As String) As Comprobante
            ' ReadAllText takes the encoding from a byte-order mark when one is present and uses
            ' UTF-8 otherwise. The encoding named in the XML declaration is not used, because the
            ' parser receives an already decoded string.
            Return Deserialize(IO.File.ReadAllText(FileName))
        End Function

    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteEmisor
        <XmlAttribute()> Public Property Rfc As String
        <XmlAttribute()> Public Property Nombre As String
        <XmlAttribute()> Public Property RegimenFiscal As String
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteReceptor
        <XmlAttribute()> Public Property Rfc As String
        <XmlAttribute()> Public Property Nombre As String
        <XmlAttribute()> Public Property ResidenciaFiscal As String
        <XmlAttribute()> Public Property NumRegIdTrib As String
        <XmlAttribute()> Public Property UsoCFDI As String
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteConcepto
        <XmlAttribute()> Public Property ClaveProdServ As String
        <XmlAttribute()> Public Property NoIdentificacion As String
        <XmlAttribute()> Public Property Cantidad As Decimal
        <XmlAttribute()> Public Property ClaveUnidad As String
        ''' <summary>
        ''' Unidad holds the free text and ClaveUnidad the catalogue key. The payroll copy into the
        ''' 3.2 model puts ClaveUnidad into unidad.
        ''' </summary>
        <XmlAttribute()> Public Property Unidad As String
        <XmlAttribute()> Public Property Descripcion As String
        <XmlAttribute()> Public Property ValorUnitario As Decimal
        <XmlAttribute()> Public Property Importe As Decimal
        <XmlAttribute()> Public Property Descuento As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteImpuestos
        ''' <summary>
        ''' Both lists are empty when their wrapper element is absent. The totals below are read as
        ''' written and default to 0.
        ''' </summary>
        <XmlArray("Retenciones"), XmlArrayItem("Retencion")> Public Property Retenciones As New List(Of ComprobanteImpuestosRetencion)
        <XmlArray("Traslados"), XmlArrayItem("Traslado")> Public Property Traslados As New List(Of ComprobanteImpuestosTraslado)
        <XmlAttribute()> Public Property TotalImpuestosRetenidos As Decimal
        <XmlAttribute()> Public Property TotalImpuestosTrasladados As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteImpuestosRetencion
        <XmlAttribute()> Public Property Impuesto As String
        <XmlAttribute()> Public Property Importe As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute()> Public Property Impuesto As String
        <XmlAttribute()> Public Property TipoFactor As String
        ''' <summary>
        ''' TipoFactor stays as text. TasaOCuota is parsed as a dot-separated decimal and is 0 when
        ''' absent.
        ''' </summary>
        <XmlAttribute()> Public Property TasaOCuota As Decimal
        <XmlAttribute()> Public Property Importe As Decimal
    End Class

    ''' <summary>The complements (payroll, payments, stamp …), kept as the XML elements they are.</summary>
    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class ComprobanteComplemento
        ''' <summary>
        ''' Collects every Complemento child as a raw XmlElement. For payroll documents, the import
        ''' form assigns this same list to the 3.2 model's Complemento.Any.
        ''' </summary>
        <XmlAnyElement()> Public Property Any As New List(Of XmlElement)
    End Class

End Namespace
