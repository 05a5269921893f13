Namespace eBook

    ''' <summary>The wait window the screens give SplashScreenManager during long tasks: a caption, a description and a moving bar.</summary>
    Public Class GeneralWaitForm
        Inherits DevExpress.XtraWaitForm.WaitForm

        Private ReadOnly Panel As New DevExpress.XtraWaitForm.ProgressPanel With {.Dock = DockStyle.Fill, .Caption = "Por favor espere", .Description = "Cargando..."}

        Public Sub New()
            Controls.Add(Panel)
        End Sub

        Public Overrides Sub SetCaption(ByVal caption As String)
            MyBase.SetCaption(caption)
            Panel.Caption = caption
        End Sub

        Public Overrides Sub SetDescription(ByVal description As String)
            MyBase.SetDescription(description)
            Panel.Description = description
        End Sub

    End Class

End Namespace

''' <summary>The wait window some screens name WaitForm1: the same window as eBook.GeneralWaitForm.</summary>
Public Class WaitForm1
    Inherits eBook.GeneralWaitForm
End Class
