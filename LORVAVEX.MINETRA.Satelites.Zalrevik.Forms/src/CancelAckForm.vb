''' <summary>
''' Shows the cancellation receipt (gMaestraInfo.AcuseCancelado) of a cancelled voucher, in the
''' XML viewer.
''' </summary>
Public Class CancelAckForm
    Inherits XmlViewForm

    Public Sub New()
        MyBase.New()
        Text = "Acuse de Cancelación"
    End Sub

    Protected Overrides Function GetXmlText() As String
        Return If(gMaestraInfo Is Nothing, String.Empty, gMaestraInfo.AcuseCancelado)
    End Function

End Class
