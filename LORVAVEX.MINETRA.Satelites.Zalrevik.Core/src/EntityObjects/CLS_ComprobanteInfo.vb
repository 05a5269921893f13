Namespace EntityObjects

    ''' <summary>A voucher as read from its file: the XML text of the CFD/CFDI.</summary>
    Public Class CLS_ComprobanteInfo

        ''' <summary>Whether a voucher was issued or received by the company (CFDDirection column).</summary>
        Public Enum eCFDDirection
            FacturasEmitidas = 0
            FacturasRecibidas = 1
            RecibosEmitidos = 2
        End Enum

        ''' <summary>XML text of the voucher.</summary>
        Public Property CFDXML As String

    End Class

End Namespace
