Namespace EntityObjects

    ''' <summary>
    ''' The header of an imported voucher as the CFDI states it (gComprobante book, one record per gMaestra record):
    ''' issuer and receiver with their addresses, amounts, the seals and the stamp.
    ''' </summary>
    Public Class CLS_gComprobanteInfo
        ''' <summary>
        ''' Record number of this header; it defaults to 0 until set.
        ''' </summary>
        Public Property Id As Integer
        ''' <summary>
        ''' Number of the gMaestra record this header belongs to. The summary allows one header per
        ''' gMaestra record, so this value should not repeat across headers.
        ''' </summary>
        Public Property IdgMaestra As Integer
        ''' <summary>
        ''' Like every text property here, it starts as an empty string, so a field that was never
        ''' filled reads as "" and not as Nothing.
        ''' </summary>
        Public Property UUID As String = ""
        Public Property Serie As String = ""
        Public Property Folio As String = ""
        ''' <summary>
        ''' InvoiceDate and FechaFacturacion are separate properties, and nothing in this class
        ''' keeps them equal. Setting one leaves the other at the default Date value.
        ''' </summary>
        Public Property InvoiceDate As Date
        Public Property FechaFacturacion As Date
        Public Property FechaTimbrado As Date
        ''' <summary>
        ''' The amounts are Doubles that start at 0. The class neither derives nor checks Total from
        ''' Subtotal, Descuento and Iva.
        ''' </summary>
        Public Property Subtotal As Double
        Public Property Descuento As Double
        Public Property Iva As Double
        Public Property Total As Double
        Public Property FormaDePago As String = ""
        Public Property CondicionesDePago As String = ""
        Public Property SelloCFD As String = ""
        Public Property SelloSAT As String = ""
        Public Property NoCertificadoSAT As String = ""
        ''' <summary>
        ''' The issuer's address is split into seven independent text fields. The Receptor block
        ''' below repeats the same nine fields for the receiver.
        ''' </summary>
        Public Property EmisorRFC As String = ""
        Public Property EmisorRazonSocial As String = ""
        Public Property EmisorCalle As String = ""
        Public Property EmisorNoExterior As String = ""
        Public Property EmisorColonia As String = ""
        Public Property EmisorMunicipio As String = ""
        Public Property EmisorEstado As String = ""
        Public Property EmisorPais As String = ""
        Public Property EmisorCodigoPostal As String = ""
        Public Property ReceptorRFC As String = ""
        Public Property ReceptorRazonSocial As String = ""
        Public Property ReceptorCalle As String = ""
        Public Property ReceptorNoExterior As String = ""
        Public Property ReceptorColonia As String = ""
        Public Property ReceptorMunicipio As String = ""
        Public Property ReceptorEstado As String = ""
        Public Property ReceptorPais As String = ""
        Public Property ReceptorCodigoPostal As String = ""
        Public Property Origen As String = ""
        ''' <summary>
        ''' The XML text is stored alongside the fields above. Nothing here keeps them in step, so
        ''' editing one does not update the other.
        ''' </summary>
        Public Property XML As String = ""
        ''' <summary>
        ''' IsValid starts False. Informacion holds free text beside it.
        ''' </summary>
        Public Property IsValid As Boolean
        Public Property Informacion As String = ""
        ''' <summary>
        ''' Cancelado and AcuseCancelado are set independently, and the class does not require one
        ''' when the other is set.
        ''' </summary>
        Public Property Cancelado As Boolean
        Public Property AcuseCancelado As String = ""
        Public Property PolizaGenerada As Boolean
        ''' <summary>The concept lines (detail of the gComprobante book).</summary>
        Public Property Detalle As New List(Of CLS_gComprobanteDetalleInfo)
    End Class

    ''' <summary>One concept line of a voucher (detail of the gComprobante book).</summary>
    Public Class CLS_gComprobanteDetalleInfo
        ''' <summary>
        ''' A line has no Id or header key of its own. It belongs to a header only by being in that
        ''' header's Detalle list.
        ''' </summary>
        Public Property ClaveProdServ As String = ""
        Public Property NoIdentificacion As String = ""
        ''' <summary>
        ''' Importe is not computed from Cantidad × ValorUnitario. For example, 2 × 10.5 reads as 21
        ''' only if the caller stores 21.
        ''' </summary>
        Public Property Cantidad As Double
        Public Property ClaveUnidad As String = ""
        Public Property Unidad As String = ""
        Public Property Descripcion As String = ""
        Public Property ValorUnitario As Double
        Public Property Importe As Double
        ''' <summary>
        ''' This line discount is separate from the header's Descuento, and nothing here sums the
        ''' lines into the header.
        ''' </summary>
        Public Property Descuento As Double
    End Class

End Namespace
