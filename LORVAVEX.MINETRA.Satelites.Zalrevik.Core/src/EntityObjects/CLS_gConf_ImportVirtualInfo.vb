Namespace EntityObjects

    ''' <summary>
    ''' A virtual-import configuration: copies rows of an origin book into a destination book through
    ''' a named procedure (header of the book read by CLS_gConf_ImportVirtualDAL).
    ''' </summary>
    Public Class CLS_gConf_ImportVirtualInfo
        Public Property Id As Integer
        Public Property Destination_Book As String = ""
        Public Property Book_ID_Destino As Double
        Public Property Origin_Book As String = ""
        Public Property Book_ID_Origin As Double
        Public Property Procedure_Name As String = ""
        Public Property Detalle As New List(Of CLS_gConf_ImportVirtualDETInfo)
    End Class

    ''' <summary>One field mapping of a virtual-import configuration (detail row).</summary>
    Public Class CLS_gConf_ImportVirtualDETInfo
        Public Property Id As Integer
        Public Property Destination_Field As String = ""
        Public Property Origin_Field As String = ""
    End Class

End Namespace
