Namespace EntityObjects

    ''' <summary>A voucher an import could not take (gImportFail book).</summary>
    Public Class CLS_gImportFail_Info
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property Serie As String = ""
        Public Property Folio As String = ""
        Public Property Mensaje As String = ""
    End Class

End Namespace
