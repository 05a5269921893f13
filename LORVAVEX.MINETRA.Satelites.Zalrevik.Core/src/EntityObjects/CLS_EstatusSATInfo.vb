Namespace EntityObjects

    ''' <summary>The status the SAT gives a voucher (the status check of the bulk import).</summary>
    Public Class CLS_EstatusSATInfo
        Public Property UUID As String = ""
        Public Property Estatus As String = ""
        Public Property EsCancelable As String = ""
        Public Property EstatusCancelacion As String = ""
    End Class

End Namespace
