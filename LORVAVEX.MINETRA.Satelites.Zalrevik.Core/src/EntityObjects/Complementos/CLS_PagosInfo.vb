Namespace EntityObjects.Complementos

    ''' <summary>
    ''' One Pago of the payments complement (pago10) of a CFDI 3.3 of type P (ComplementosPagosPago book).
    ''' OperacionId is the gMaestra record it belongs to.
    ''' </summary>
    Public Class CLS_Pago
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property FechaPago As String = ""
        Public Property FormaDePagoP As String = ""
        Public Property MonedaP As String = ""
        Public Property TipoCambioP As Double
        Public Property Monto As Double
        Public Property NumOperacion As String = ""
        Public Property RfcEmisorCtaOrd As String = ""
        Public Property NomBancoOrdExt As String = ""
        Public Property CtaOrdenante As String = ""
        Public Property RfcEmisorCtaBen As String = ""
        Public Property CtaBeneficiario As String = ""
        Public Property Documentos As New List(Of CLS_DoctoRelacionado)
        Public Property Impuestos As New List(Of CLS_Impuestos)
    End Class

    ''' <summary>A DoctoRelacionado of a Pago (ComplementosPagosDoctoRelacionado book); OperacionId is the Pago record.</summary>
    Public Class CLS_DoctoRelacionado
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property IdDocumento As String = ""
        Public Property Serie As String = ""
        Public Property Folio As String = ""
        Public Property MonedaDR As String = ""
        Public Property TipoCambioDR As Double
        Public Property MetodoDePagoDR As String = ""
        Public Property NumParcialidad As Integer
        Public Property ImpSaldoAnt As Double
        Public Property ImpPagado As Double
        Public Property ImpSaldoInsoluto As Double
    End Class

    ''' <summary>The Impuestos node of a Pago (ComplementosPagosImpuestos book); OperacionId is the Pago record.</summary>
    Public Class CLS_Impuestos
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property TotalImpuestosRetenidos As Double
        Public Property TotalImpuestosTrasladados As Double
        Public Property Retenciones As New List(Of CLS_Retencion)
        Public Property Traslados As New List(Of CLS_Traslado)
    End Class

    ''' <summary>A Retencion of a Pago's taxes (ComplementosPagosRetencion book); OperacionId is the Impuestos record.</summary>
    Public Class CLS_Retencion
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property Impuesto As String = ""
        Public Property Importe As Double
    End Class

    ''' <summary>A Traslado of a Pago's taxes (ComplementosPagosTraslado book); OperacionId is the Impuestos record.</summary>
    Public Class CLS_Traslado
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property Impuesto As String = ""
        Public Property TipoFactor As String = ""
        Public Property TasaOCuota As Double
        Public Property Importe As Double
    End Class

    ''' <summary>A Mercancia of the foreign-trade complement (gComercioExteriorMercancia book); OperacionId is the gComercioExterior record.</summary>
    Public Class CLS_Mercancia
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property NoIdentificacion As String = ""
        Public Property FraccionArancelaria As String = ""
        Public Property CantidadAduana As Double
        Public Property UnidadAduana As String = ""
        Public Property ValorUnitarioAduana As Double
        Public Property ValorDolares As Double
        Public Property DescripcionesEspecificas As New List(Of CLS_DescripcionEspecifica)
    End Class

    ''' <summary>A DescripcionesEspecificas node of a Mercancia (gMercanciaDescripcionEspecifica book); OperacionId is the Mercancia record.</summary>
    Public Class CLS_DescripcionEspecifica
        Public Property Id As Integer
        Public Property OperacionId As Integer
        Public Property Marca As String = ""
        Public Property Modelo As String = ""
        Public Property SubModelo As String = ""
        Public Property NumeroSerie As String = ""
    End Class

End Namespace
