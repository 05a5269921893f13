Namespace EntityObjects

    ''' <summary>The purchase-order number an addenda carries (AddendaNumOrden book).</summary>
    Public Class CLS_AddendaNumOrden_Info
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property numOrden As String = ""
    End Class

    ''' <summary>The food-voucher complement of a CFDI (ValesDeDespensa book), with its lines.</summary>
    Public Class CLS_ValesDeDespensa_Info
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property version As Double
        Public Property tipoOperacion As String = ""
        Public Property registroPatronal As String = ""
        Public Property numeroDeCuenta As String = ""
        Public Property total As Double
        Public Property Detalle As New List(Of CLS_ValesDeDespensaDET_Info)
    End Class

    ''' <summary>One line (Concepto) of the food-voucher complement.</summary>
    Public Class CLS_ValesDeDespensaDET_Info
        Public Property identificador As String = ""
        Public Property fecha As Date
        Public Property rfc As String = ""
        Public Property curp As String = ""
        Public Property nombre As String = ""
        Public Property numSeguridadSocial As String = ""
        Public Property importe As Double
    End Class

    ''' <summary>The fuel account-statement complement of a CFDI (EstadoDeCuentaCombustible book).</summary>
    Public Class CLS_EstadoDeCuentaCombustibleInfo
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property TipoOperacion As String = ""
        Public Property NumeroDeCuenta As String = ""
        Public Property SubTotal As Double
        Public Property Total As Double
    End Class

End Namespace

Namespace EntityObjects.Complementos

    ''' <summary>The foreign-trade complement of a CFDI (gComercioExterior book): the data of one voucher.</summary>
    Public Class CLS_ComercioExteriorInfo
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property Version As String = ""
        Public Property TipoOperacion As String = ""
        Public Property ClaveDePedimento As String = ""
        Public Property Incoterm As String = ""
        Public Property TipoCambioUSD As Double
        Public Property TotalUSD As Double
        ''' <summary>The gMaestra record the complement belongs to.</summary>
        Public Property OperacionId As Integer
        Public Property CertificadoOrigen As String = ""
        Public Property Subdivision As String = ""
        Public Property Mercancias As New List(Of CLS_Mercancia)
    End Class

End Namespace
