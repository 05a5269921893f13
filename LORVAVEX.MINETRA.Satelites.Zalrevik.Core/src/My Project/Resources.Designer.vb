Imports System.Resources

Namespace My.Resources

    ''' <summary>The resources of Core (My Project\Resources.resx).</summary>
    Friend Module Resources

        Private resourceMan As ResourceManager

        Friend ReadOnly Property ResourceManager() As ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New ResourceManager("LORVAVEX.MINETRA.Satelites.Zalrevik.Core.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Globalization.CultureInfo

        ''' <summary>Default grid layout of the invoices-without-purchase-order subset.</summary>
        Friend ReadOnly Property LayoutFactSinOC() As String
            Get
                Return ResourceManager.GetString("LayoutFactSinOC", Culture)
            End Get
        End Property

        ''' <summary>Report layout attached to the PAGOS voucher type.</summary>
        Friend ReadOnly Property RPT_FacturakPagos_11() As Byte()
            Get
                Return CType(ResourceManager.GetObject("RPT_FacturakPagos_11", Culture), Byte())
            End Get
        End Property

    End Module

End Namespace
