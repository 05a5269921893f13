Namespace EntityObjects

    ''' <summary>A classification of vouchers (gAgrupaciones book): a named group under a parent, for an origin and a voucher type.</summary>
    Public Class CLS_AgrupacionesInfo

        ''' <summary>Column names of the gAgrupaciones book.</summary>
        Public Class FieldNames
            Public ReadOnly Property Nombre As String = "Nombre"
            Public ReadOnly Property ParentId As String = "ParentId"
            Public ReadOnly Property Origen As String = "Origen"
            Public ReadOnly Property TipoComprobante As String = "TipoComprobante"
        End Class

        ''' <summary>Name of the group every origin and type has for the vouchers not classified yet.</summary>
        Public Const SinClasificar As String = "Sin Clasificar"

        Public Property Id As Integer
        Public Property Nombre As String = ""
        Public Property ParentId As Integer
        Public Property Origen As String = ""
        Public Property TipoComprobante As String = ""

    End Class

End Namespace
