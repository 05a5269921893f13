Namespace EntityObjects

    ''' <summary>One tax of one concept line of a voucher (book ImpuestoProducto).</summary>
    Public Class CLS_ImpuestoProducto_Info
        Public Property Id As Integer
        Public Property IdComprobante As Integer
        Public Property UUIDMaestra As String = ""
        Public Property Renglon As Integer
        Public Property ClaveProdServ As String = ""
        ''' <summary>Traslado or Retencion.</summary>
        Public Property Tipo As String = ""
        Public Property Impuesto As String = ""
        Public Property TipoFactor As String = ""
        Public Property TasaOCuota As Double
        Public Property Base As Double
        Public Property Importe As Double
    End Class

End Namespace
