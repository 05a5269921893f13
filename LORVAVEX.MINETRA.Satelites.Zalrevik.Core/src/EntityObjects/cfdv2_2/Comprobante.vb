Imports System.Xml
Imports System.Xml.Serialization

Namespace EntityObjects.cfdv2_2

    ''' <summary>A CFD 2.2 (namespace http://www.sat.gob.mx/cfd/2, lower-case attributes), read from its XML with XmlSerializer.</summary>
    <XmlRoot([Namespace]:="http://www.sat.gob.mx/cfd/2", IsNullable:=False), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/2")>
    Public Class Comprobante

        ''' <summary>
        ''' The Conceptos element wraps one Concepto element per line. The list starts empty, so a
        ''' document without concepts still gives a usable list.
        ''' </summary>
        <XmlArray("Conceptos"), XmlArrayItem("Concepto")> Public Property Conceptos As New List(Of ComprobanteConcepto)
        ''' <summary>
        ''' Impuestos is created at construction, so it is not Nothing even on a new, unfilled
        ''' voucher.
        ''' </summary>
        Public Property Impuestos As New ComprobanteImpuestos

        ''' <summary>
        ''' The constructor sets version to "2.2". A document without the attribute leaves that
        ''' value in place.
        ''' </summary>
        <XmlAttribute()> Public Property version As String = "2.2"
        <XmlAttribute()> Public Property serie As String
        <XmlAttribute()> Public Property folio As String
        ''' <summary>
        ''' fecha is kept as the raw attribute text, with no date parsing or format check.
        ''' </summary>
        <XmlAttribute()> Public Property fecha As String
        ''' <summary>
        ''' The amounts are Decimal, so a non-numeric attribute value makes Deserialize throw.
        ''' </summary>
        <XmlAttribute()> Public Property subTotal As Decimal
        <XmlAttribute()> Public Property total As Decimal
        <XmlAttribute()> Public Property tipoDeComprobante As String

        ''' <summary>The voucher in the file.</summary>
        Public Shared Function LoadFromFile(ByVal FileName As String) As Comprobante
            ' The whole file is read into memory first. A missing or unreadable file throws from
            ' File.ReadAllText before any parsing.
            Using reader As New IO.StringReader(IO.File.ReadAllText(FileName))
                ' The reader prohibits DTDs and has no resolver, so a document with a DOCTYPE
                ' fails and no outside resources are loaded. The root element must be Comprobante
                ' in this type's namespace, or Deserialize throws. A new serializer is built on
                ' every call.
                Return CType(New XmlSerializer(GetType(Comprobante)).Deserialize(XmlReader.Create(reader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})), Comprobante)
            End Using
        End Function

    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/2")>
    Public Class ComprobanteConcepto
        ''' <summary>
        ''' cantidad, valorUnitario and importe are read separately, and importe is not checked
        ''' against their product.
        ''' </summary>
        <XmlAttribute()> Public Property cantidad As Decimal
        <XmlAttribute()> Public Property unidad As String
        <XmlAttribute()> Public Property noIdentificacion As String
        <XmlAttribute()> Public Property descripcion As String
        <XmlAttribute()> Public Property valorUnitario As Decimal
        <XmlAttribute()> Public Property importe As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/2")>
    Public Class ComprobanteImpuestos
        ''' <summary>
        ''' Retenciones and Traslados each sit in a wrapper element with one child per tax.
        ''' </summary>
        <XmlArray("Retenciones"), XmlArrayItem("Retencion")> Public Property Retenciones As New List(Of ComprobanteImpuestosRetencion)
        <XmlArray("Traslados"), XmlArrayItem("Traslado")> Public Property Traslados As New List(Of ComprobanteImpuestosTraslado)
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/2")>
    Public Class ComprobanteImpuestosRetencion
        <XmlAttribute()> Public Property impuesto As String
        <XmlAttribute()> Public Property importe As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/2")>
    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute()> Public Property impuesto As String
        ''' <summary>
        ''' tasa is read as a Decimal exactly as written, with no range check.
        ''' </summary>
        <XmlAttribute()> Public Property tasa As Decimal
        <XmlAttribute()> Public Property importe As Decimal
    End Class

End Namespace
