''' <summary>The wait window that SplashScreenManager shows during long tasks: a caption and a description.</summary>
Public Class GeneralWaitForm
    Inherits DevExpress.XtraWaitForm.WaitForm

    Protected ReadOnly CaptionLabel As New Label With {.Dock = DockStyle.Top, .Height = 24, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold), .Text = "Por favor espere"}
    Protected ReadOnly DescriptionLabel As New Label With {.Dock = DockStyle.Fill, .Text = "Cargando..."}

    Public Sub New()
        Me.ClientSize = New Size(300, 70)
        Me.Padding = New Padding(8)
        Me.Controls.Add(DescriptionLabel)
        Me.Controls.Add(CaptionLabel)
    End Sub

    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        CaptionLabel.Text = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        DescriptionLabel.Text = description
    End Sub
End Class

''' <summary>The wait window some screens name WaitForm1; it behaves as GeneralWaitForm.</summary>
Public Class WaitForm1
    Inherits GeneralWaitForm
End Class
