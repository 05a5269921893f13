Namespace EntityObjects

    ''' <summary>CFD type of a voucher type (the CfdType column of the eFact_OperType book).</summary>
    Public Enum TypeCFD
        Ingreso
        Egreso
        Traslado
        Pago
    End Enum

    ''' <summary>Operation a voucher type stands for (the TipoOperacion column).</summary>
    Public Enum TipoOperacion
        Ninguna
        Factura
        NotaCredito
        Traslado
        Pago
        Anticipos
    End Enum

    ''' <summary>
    ''' A voucher type of the eFact_OperType book (CLS_TipoComprobanteDAO). The text properties start
    ''' empty so that FindBy can compare them with a fresh instance.
    ''' </summary>
    Public Class CLS_TipoComprobanteInfo
        Public Property Id As Integer
        Public Property Descripcion As String = ""
        Public Property TipoCfd As TypeCFD
        Public Property CFDDirection As CLS_ComprobanteInfo.eCFDDirection
        Public Property IsRetencion As Boolean
        Public Property TipoOperacion As TipoOperacion
        Public Property ReportName As String = ""
        Public Property Report As String = ""
        Public Property ReportType As String = ""

        ''' <summary>
        ''' Predicate for List.Find: the other type is the same kind of voucher as this one
        ''' (CFD type, direction, withholding flag and description, compared trimmed and without case).
        ''' </summary>
        Public Function FindBy(ByVal Other As CLS_TipoComprobanteInfo) As Boolean
            If Other Is Nothing Then Return False
            Return Other.TipoCfd = TipoCfd AndAlso Other.CFDDirection = CFDDirection AndAlso
                   Other.IsRetencion = IsRetencion AndAlso
                   String.Compare(If(Other.Descripcion, "").Trim, If(Descripcion, "").Trim, True) = 0
        End Function
    End Class

End Namespace
