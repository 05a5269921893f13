''' <summary>A progress indicator that shows a value between MinValue and MaxValue, optionally with its percentage.</summary>
Public Class XtraProgressControl
    Inherits UserControl

    ''' <summary>
    ''' Bar holds the minimum, maximum, value and step; the properties below read and write through
    ''' to it, so Bar is the only place these numbers live.
    ''' </summary>
    Private ReadOnly Bar As New ProgressBar With {.Dock = DockStyle.Top, .Height = 22}
    Private ReadOnly PercentLabel As New Label With {.Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleCenter, .Visible = False}
    Private m_ShowPorcentage As Boolean

    Public Sub New()
        ' Docking runs from the last added control back, so adding the label first puts the bar at
        ' the very top with the label beneath it.
        Me.Controls.Add(PercentLabel)
        Me.Controls.Add(Bar)
    End Sub

    Public Property MinValue As Integer
        Get
            Return Bar.Minimum
        End Get
        Set(value As Integer)
            Bar.Minimum = value
            UpdatePercent()
        End Set
    End Property

    Public Property MaxValue As Integer
        Get
            Return Bar.Maximum
        End Get
        Set(value As Integer)
            Bar.Maximum = value
            UpdatePercent()
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return Bar.Value
        End Get
        Set(value As Integer)
            ' The value is clamped into the bar's range before it is stored, which keeps
            ' ProgressBar from refusing it; with range 0 to 100, 150 becomes 100 and -5 becomes 0.
            Bar.Value = Math.Max(Bar.Minimum, Math.Min(Bar.Maximum, value))
            UpdatePercent()
        End Set
    End Property

    ''' <summary>The amount PerformStep adds to Value.</summary>
    Public Property [Step] As Integer
        Get
            Return Bar.Step
        End Get
        Set(value As Integer)
            Bar.Step = value
        End Set
    End Property

    Public Property ShowPorcentage As Boolean
        Get
            Return m_ShowPorcentage
        End Get
        Set(value As Boolean)
            m_ShowPorcentage = value
            ' Only visibility changes here; UpdatePercent keeps the text current even while the
            ' label is hidden.
            PercentLabel.Visible = value
        End Set
    End Property

    Private Sub UpdatePercent()
        ' Integer division truncates: with range 10 to 60 and value 35, (35-10)*100\50 gives "50
        ' %", and value 11 gives "2 %". A range of zero or less shows "0 %" and so never divides
        ' by zero.
        Dim range As Integer = Bar.Maximum - Bar.Minimum
        PercentLabel.Text = If(range <= 0, "0 %", String.Format("{0} %", (Bar.Value - Bar.Minimum) * 100 \ range))
    End Sub
End Class
