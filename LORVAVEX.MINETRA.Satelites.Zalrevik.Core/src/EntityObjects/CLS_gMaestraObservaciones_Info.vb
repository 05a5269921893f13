Namespace EntityObjects

    ''' <summary>The remarks an outside layout import carries for a voucher (gMaestraObservaciones book).</summary>
    Public Class CLS_gMaestraObservaciones_Info
        Public Property Id As Integer
        Public Property UUID As String = ""
        Public Property Observaciones1 As String = ""
        Public Property Observaciones2 As String = ""
        Public Property Observaciones3 As String = ""
        Public Property Observaciones4 As String = ""
        Public Property Observaciones5 As String = ""
    End Class

End Namespace
