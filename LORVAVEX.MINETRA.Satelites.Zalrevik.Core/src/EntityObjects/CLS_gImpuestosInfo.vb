Namespace EntityObjects

    ''' <summary>A tax transferred by a voucher (gTraslados book): its key (002 IVA, 003 IEPS), factor, rate and amount.</summary>
    Public Class CLS_gTrasladosInfo
        Public Property Id As Integer
        Public Property IdComprobante As Integer
        Public Property OperacionId As Integer
        Public Property Clave_Impuesto As String = ""
        Public Property impuesto As String = ""
        Public Property TipoFactor As String = ""
        Public Property tasa As Double
        Public Property importe As Double
    End Class

    ''' <summary>A tax withheld by a voucher (gRetenciones book): its key (001 ISR, 002 IVA) and amount.</summary>
    Public Class CLS_gRetencionesInfo
        Public Property Id As Integer
        Public Property IdComprobante As Integer
        Public Property OperacionId As Integer
        Public Property Clave_Impuesto As String = ""
        Public Property impuesto As String = ""
        Public Property importe As Double
    End Class

End Namespace
