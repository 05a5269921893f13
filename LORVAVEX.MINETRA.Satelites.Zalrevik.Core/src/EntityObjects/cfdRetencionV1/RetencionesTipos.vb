Imports System.Xml
Imports System.Xml.Serialization

Namespace EntityObjects.cfdRetencionV1

    ''' <summary>Withholding type key (catalogue c_Retenciones of retencionpago/1), written as its two-digit code.</summary>
    <XmlType([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Enum c_Retenciones
        ''' <summary>
        ''' Each member is written and read as the two-digit text in its XmlEnum, not by its name.
        ''' Reading any other text, such as "5" or "26", makes XmlSerializer throw. The underlying
        ''' integers start at 0, so CInt(Item01) is 0 and CInt(Item25) is 24; use the XmlEnum text,
        ''' not the integer.
        ''' </summary>
        <XmlEnum("01")> Item01
        <XmlEnum("02")> Item02
        <XmlEnum("03")> Item03
        <XmlEnum("04")> Item04
        <XmlEnum("05")> Item05
        <XmlEnum("06")> Item06
        <XmlEnum("07")> Item07
        <XmlEnum("08")> Item08
        <XmlEnum("09")> Item09
        <XmlEnum("10")> Item10
        <XmlEnum("11")> Item11
        <XmlEnum("12")> Item12
        <XmlEnum("13")> Item13
        <XmlEnum("14")> Item14
        <XmlEnum("15")> Item15
        <XmlEnum("16")> Item16
        <XmlEnum("17")> Item17
        <XmlEnum("18")> Item18
        <XmlEnum("19")> Item19
        <XmlEnum("20")> Item20
        <XmlEnum("21")> Item21
        <XmlEnum("22")> Item22
        <XmlEnum("23")> Item23
        <XmlEnum("24")> Item24
        <XmlEnum("25")> Item25
    End Enum

    ''' <summary>Issuer of the withholding certificate.</summary>
    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesEmisor
        ''' <summary>
        ''' The three values are attributes. XmlSerializer leaves out an attribute whose string is
        ''' Nothing.
        ''' </summary>
        <XmlAttribute()> Public Property RFCEmisor As String
        <XmlAttribute()> Public Property NomDenRazSocE As String
        <XmlAttribute()> Public Property CURPE As String
    End Class

    ''' <summary>Receiver of the certificate: a national (RFC) or a foreign one.</summary>
    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesReceptor
        ''' <summary>
        ''' Nacionalidad is meant to say which child element applies, but the class does not enforce
        ''' it. Either child may be set or be Nothing, and a Nothing child is left out when writing.
        ''' </summary>
        <XmlAttribute()> Public Property Nacionalidad As String
        Public Property Nacional As RetencionesReceptorNacional
        Public Property Extranjero As RetencionesReceptorExtranjero
    End Class

    ''' <summary>
    ''' The national receiver is identified by RFC, with an optional CURP.
    ''' </summary>
    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesReceptorNacional
        <XmlAttribute()> Public Property RFCRecep As String
        <XmlAttribute()> Public Property NomDenRazSocR As String
        <XmlAttribute()> Public Property CURPR As String
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesReceptorExtranjero
        ''' <summary>
        ''' A foreign receiver gives NumRegIdTrib in place of an RFC.
        ''' </summary>
        <XmlAttribute()> Public Property NumRegIdTrib As String
        <XmlAttribute()> Public Property NomDenRazSocR As String
    End Class

    ''' <summary>Months and year the withholding covers.</summary>
    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesPeriodo
        ''' <summary>
        ''' These are Integers, so they are always written, even when left at 0.
        ''' </summary>
        <XmlAttribute()> Public Property MesIni As Integer
        <XmlAttribute()> Public Property MesFin As Integer
        <XmlAttribute()> Public Property Ejerc As Integer
    End Class

    ''' <summary>Totals of the operation and of the withheld taxes.</summary>
    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesTotales
        ''' <summary>
        ''' XmlElement on the list writes each item as a repeated ImpRetenidos element with no
        ''' wrapper element. An empty list writes none.
        ''' </summary>
        <XmlElement("ImpRetenidos")> Public Property ImpRetenidos As New List(Of RetencionesTotalesImpRetenidos)
        ''' <summary>
        ''' The totals are Decimal attributes that default to 0 and are always written.
        ''' </summary>
        <XmlAttribute()> Public Property montoTotOperacion As Decimal
        <XmlAttribute()> Public Property montoTotGrav As Decimal
        <XmlAttribute()> Public Property montoTotExent As Decimal
        <XmlAttribute()> Public Property montoTotRet As Decimal
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesTotalesImpRetenidos
        ''' <summary>
        ''' BaseRet and montoRet are Decimals that are always written. Impuesto and TipoPagoRet are
        ''' omitted when Nothing.
        ''' </summary>
        <XmlAttribute()> Public Property BaseRet As Decimal
        <XmlAttribute()> Public Property Impuesto As String
        <XmlAttribute()> Public Property montoRet As Decimal
        <XmlAttribute()> Public Property TipoPagoRet As String
    End Class

    ''' <summary>Complements of the certificate, kept as the XML elements they are.</summary>
    <XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")>
    Public Class RetencionesComplemento
        ''' <summary>
        ''' XmlAnyElement gathers every child element of Complemento as raw XmlElement objects. Any
        ''' complement survives reading and writing unchanged, whatever its namespace.
        ''' </summary>
        <XmlAnyElement()> Public Property Any As New List(Of XmlElement)
    End Class

End Namespace
