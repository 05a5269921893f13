Imports System.Runtime.CompilerServices

''' <summary>General helpers of the forms: the F4 lookup dialog and text helpers.</summary>
Public Module Funciones

    ''' <summary>
    ''' The F4 help: shows the rows of dt in a modal list with up to four columns (field, caption pairs;
    ''' an empty field is skipped) and a search box that starts with filtro; returns the row chosen
    ''' (double-click or Enter / Aceptar), or Nothing when the list is cancelled.
    ''' </summary>
    Public Function ayudaF4x_(dt As DataTable, filtro As String, titulo As String,
                              campo1 As String, titulo1 As String,
                              campo2 As String, titulo2 As String,
                              campo3 As String, titulo3 As String,
                              campo4 As String, titulo4 As String) As DataRow
        If dt Is Nothing Then Return Nothing
        Dim fields As New List(Of KeyValuePair(Of String, String))
        For Each pair In {({campo1, titulo1}), ({campo2, titulo2}), ({campo3, titulo3}), ({campo4, titulo4})}
            If Not String.IsNullOrEmpty(pair(0)) AndAlso dt.Columns.Contains(pair(0)) Then fields.Add(New KeyValuePair(Of String, String)(pair(0), If(String.IsNullOrEmpty(pair(1)), pair(0), pair(1))))
        Next
        Dim view As New DataView(dt)
        Using frm As New Form With {.Text = titulo, .StartPosition = FormStartPosition.CenterParent, .Size = New Size(640, 420), .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
            Dim search As New TextBox With {.Dock = DockStyle.Top, .Text = If(filtro, String.Empty)}
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                               .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoGenerateColumns = False,
                                               .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            For Each f In fields
                grid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = f.Key, .HeaderText = f.Value, .Name = f.Key})
            Next
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            Dim cancel As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
            Dim accept As New Button With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
            buttons.Controls.Add(cancel)
            buttons.Controls.Add(accept)
            frm.Controls.Add(grid)
            frm.Controls.Add(search)
            frm.Controls.Add(buttons)
            frm.AcceptButton = accept
            frm.CancelButton = cancel
            Dim applyFilter = Sub() view.RowFilter = SearchFilter(fields, search.Text)
            AddHandler search.TextChanged, Sub() applyFilter()
            AddHandler grid.CellDoubleClick, Sub(s, e)
                                                 If e.RowIndex >= 0 Then frm.DialogResult = DialogResult.OK
                                             End Sub
            applyFilter()
            grid.DataSource = view
            If frm.ShowDialog() <> DialogResult.OK OrElse grid.CurrentRow Is Nothing Then Return Nothing
            Return CType(grid.CurrentRow.DataBoundItem, DataRowView).Row
        End Using
    End Function

    ''' <summary>A RowFilter that keeps the rows where any of the shown columns contains text.</summary>
    Private Function SearchFilter(fields As List(Of KeyValuePair(Of String, String)), text As String) As String
        If String.IsNullOrWhiteSpace(text) OrElse fields.Count = 0 Then Return String.Empty
        Dim literal As String = text.Trim().Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
        Return String.Join(" OR ", fields.Select(Function(f) String.Format("CONVERT([{0}], 'System.String') LIKE '%{1}%'", f.Key.Replace("]", "\]"), literal)))
    End Function

    ''' <summary>Doubles the single quotes of a value so that it can sit inside a SQL string literal; Nothing gives "".</summary>
    Public Function sqlEscape(value As String) As String
        Return If(value, String.Empty).Replace("'", "''")
    End Function

    ''' <summary>The text cut to at most maxLength characters, ending in suffix when it was cut.</summary>
    <Extension()>
    Public Function StringLimit(text As String, maxLength As Integer, suffix As String) As String
        If text Is Nothing OrElse text.Length <= maxLength Then Return text
        suffix = If(suffix, String.Empty)
        If maxLength <= suffix.Length Then Return text.Substring(0, maxLength)
        Return text.Substring(0, maxLength - suffix.Length) & suffix
    End Function

End Module
