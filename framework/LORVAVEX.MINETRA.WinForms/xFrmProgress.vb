''' <summary>
''' A small window that follows a long process: it shows the caption, description and value of the
''' first row of a progress table, and repaints itself each time the process changes that row.
''' </summary>
Public Class xFrmProgress
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents m_ProgressTable As DataTable
    Private ReadOnly CaptionLabel As New Label With {.Dock = DockStyle.Top, .Height = 24, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
    Private ReadOnly DescriptionLabel As New Label With {.Dock = DockStyle.Top, .Height = 36}
    Private ReadOnly ProgressBar As New ProgressBar With {.Dock = DockStyle.Top, .Height = 22}

    Public Sub New(ByVal ProgressTable As DataTable)
        m_ProgressTable = ProgressTable
        Me.Text = "Progreso"
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.ClientSize = New Size(420, 96)
        Me.Padding = New Padding(8)
        Me.Controls.Add(ProgressBar)
        Me.Controls.Add(DescriptionLabel)
        Me.Controls.Add(CaptionLabel)
        ShowProgress()
    End Sub

    ''' <summary>Copies the first row of the table to the window.</summary>
    Private Sub ShowProgress()
        If m_ProgressTable Is Nothing OrElse m_ProgressTable.Rows.Count = 0 Then Exit Sub
        Dim row As DataRow = m_ProgressTable.Rows(0)
        CaptionLabel.Text = ColumnText(row, "Caption")
        DescriptionLabel.Text = ColumnText(row, "Description")
        Dim maxValue As Integer = ColumnNumber(row, "MaxValue", 100)
        ProgressBar.Maximum = Math.Max(1, maxValue)
        ProgressBar.Value = Math.Max(0, Math.Min(ProgressBar.Maximum, ColumnNumber(row, "Value", 0)))
    End Sub

    Private Shared Function ColumnText(row As DataRow, column As String) As String
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return String.Empty
        Return row(column).ToString()
    End Function

    Private Shared Function ColumnNumber(row As DataRow, column As String, defaultValue As Integer) As Integer
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return defaultValue
        Return CInt(row(column))
    End Function

    Private Sub ProgressTable_Changed(sender As Object, e As EventArgs) Handles m_ProgressTable.RowChanged, m_ProgressTable.ColumnChanged
        If Me.IsDisposed Then Exit Sub
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf ShowProgress))
        Else
            ShowProgress()
            ' The process usually runs on this same thread, so the window repaints now or not at all.
            Me.Refresh()
        End If
    End Sub

End Class
