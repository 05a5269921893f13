Namespace EntityObjects

    ''' <summary>
    ''' A voucher read from the outside view of option IMPORTTH (one row of CLS_ImportTHFromView_DAL).
    ''' </summary>
    Public Class CLS_ImportTHFromView_Info

        ''' <summary>Which of the two configured views a row comes from.</summary>
        Public Enum Vistas
            ''' <summary>
            ''' With no explicit values, Emitidos is 0 and Recibidos is 1.
            ''' </summary>
            Emitidos
            Recibidos
        End Enum

        ''' <summary>
        ''' No property here has an initializer. Text starts as Nothing, dates as Date.MinValue and
        ''' amounts as 0, so code reading a fresh instance must allow for Nothing strings.
        ''' </summary>
        Public Property Id As Integer
        Public Property VERSION As String
        Public Property TIPO_COMPROBANTE As String
        Public Property FACTURA As String
        Public Property SERIE As String
        Public Property UUID As String
        Public Property ORIGEN As String
        Public Property FECHA_TIMBRADO As Date
        Public Property NOMBRE_EMISOR As String
        Public Property NOMBRE_RECEPTOR As String
        Public Property RFC_EMISOR As String
        Public Property RFC_RECEPTOR As String
        Public Property FECHA_FACTURACION As Date
        Public Property FORMA_PAGO As String
        Public Property METODO_PAGO As String
        Public Property MONEDA As String
        ''' <summary>
        ''' Amounts are Decimal here, while CLS_gMaestraDAL reads gMaestra amounts as Double, so
        ''' moving a row across means a conversion.
        ''' </summary>
        Public Property TIPO_CAMBIO As Decimal
        Public Property SUBTOTAL As Decimal
        Public Property IVA As Decimal
        Public Property TOTAL As Decimal
        ''' <summary>
        ''' CANCELADO and APLICADO are text, not Boolean, so any test on them compares strings.
        ''' </summary>
        Public Property CANCELADO As String
        Public Property CLAVE_NOMINA As String
        Public Property TIPO_NOMINA As String
        Public Property PERIODICIDAD_PAGO As String
        Public Property PERIODICIDAD_NOMINA As String
        Public Property USO_CFDI As String
        Public Property XML_CADENA As String
        Public Property XML_VALUE As String
        Public Property APLICADO As String

    End Class

End Namespace
