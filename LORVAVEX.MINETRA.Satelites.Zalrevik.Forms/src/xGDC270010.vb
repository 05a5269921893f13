' Builds a file-name pattern from bracketed column tags. On load the list is filled with each
' column caption, uppercased and wrapped in brackets, and the text edit shows the current
' NameFormat. A tag can be put into the text edit by double-click, Enter or dragging from the
' list; each one goes in at the caret. Accept runs the validator and only on success stores the
' trimmed text in NameFormat and closes, so NameFormat holds the accepted pattern afterwards.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.IO

Public Class xGDC270010
    ''' <summary>
    ''' Set on a left press over a selected item and cleared on release, after any move and after a
    ''' drop, so each press starts at most one drag.
    ''' </summary>
    Dim MousePressed As Boolean = False

    Public Property ColumnsCollection As DataColumnCollection

    Public Property NameFormat As String

    Private Sub xGDC270010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            ' NameFormat must be set before the form loads; if it is Nothing, Trim throws, and the
            ' handler below reports that error.
            FormatTextEdit.Text = NameFormat.Trim()

            If ColumnsCollection IsNot Nothing Then
                For Each MyColumn As DataColumn In ColumnsCollection
                    ' Items are stored as shown text, such as caption "Fecha" becoming "[FECHA]",
                    ' so the validator can match tags against them by exact text.
                    FieldsListBoxControl.Items.Add(String.Format("[{0}]", MyColumn.Caption.ToUpper()))
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xGDC270010_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub AcceptBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles AcceptBarButtonItem.ItemClick
        ' On failure the dialog stays open, and the validator has already shown why.
        If IsValidNameFormat(FormatTextEdit.Text) Then
            NameFormat = FormatTextEdit.Text.Trim()
            Close()
        End If
    End Sub

    Private Sub FieldsListBoxControl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles FieldsListBoxControl.MouseDoubleClick
        If e.Button = MouseButtons.Left AndAlso FieldsListBoxControl.SelectedValue IsNot Nothing Then
            InsertString(FormatTextEdit, FieldsListBoxControl.SelectedValue.ToString())
        End If
    End Sub

    Private Sub FieldsListBoxControl_KeyDown(sender As Object, e As KeyEventArgs) Handles FieldsListBoxControl.KeyDown
        If e.KeyCode = Keys.Enter AndAlso FieldsListBoxControl.SelectedValue IsNot Nothing Then
            InsertString(FormatTextEdit, FieldsListBoxControl.SelectedValue.ToString())
        End If

        ' Ctrl+C copies the selected tag text, brackets included.
        If e.Control And e.KeyCode = Keys.C AndAlso FieldsListBoxControl.SelectedValue IsNot Nothing Then
            Clipboard.SetText(FieldsListBoxControl.SelectedValue.ToString())
        End If
    End Sub

    Private Sub FieldsListBoxControl_MouseDown(sender As Object, e As MouseEventArgs) Handles FieldsListBoxControl.MouseDown
        If e.Button = MouseButtons.Left And FieldsListBoxControl.SelectedValue IsNot Nothing Then
            MousePressed = True
        End If
    End Sub

    Private Sub FieldsListBoxControl_MouseUp(sender As Object, e As MouseEventArgs) Handles FieldsListBoxControl.MouseUp
        If e.Button = MouseButtons.Left Then
            MousePressed = False
        End If
    End Sub

    Private Sub FieldsListBoxControl_MouseMove(sender As Object, e As MouseEventArgs) Handles FieldsListBoxControl.MouseMove
        If MousePressed Then
            If FieldsListBoxControl.Items.Count = 0 Then Exit Sub

            Dim lSelectedIndex As Integer = FieldsListBoxControl.SelectedIndex
            If lSelectedIndex >= 0 Then
                Dim lValue As String = FieldsListBoxControl.Items(lSelectedIndex).ToString()
                ' DoDragDrop blocks until the drop ends, so the flag reset below runs after the
                ' drag is finished.
                DoDragDrop(lValue, DragDropEffects.All)
            End If
        End If

        MousePressed = False
    End Sub

    Private Sub FormatTextEdit_DragOver(sender As Object, e As DragEventArgs) Handles FormatTextEdit.DragOver
        ' Any drag is shown as accepted here, and DragDrop then inserts only string data.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub FormatTextEdit_DragDrop(sender As Object, e As DragEventArgs) Handles FormatTextEdit.DragDrop
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            Dim MyString As String = e.Data.GetData(DataFormats.StringFormat).ToString()
            InsertString(FormatTextEdit, MyString)
        End If

        MousePressed = False
    End Sub

    ''' <summary>
    ''' Walks the text once with a flag: '[' opens a tag, characters pile up until ']' closes it,
    ''' and the whole tag must equal a list item. A nested '[', a ']' outside a tag or an unclosed
    ''' tag fails, as in "A]" or "[FECHA". Empty text passes.
    ''' </summary>
    Private Function IsValidNameFormat(NameFormat As String) As Boolean
        Try
            If String.IsNullOrEmpty(NameFormat) Then
                Return True
            End If

            Const STR_ERROR = "La cadena no tiene el formato correcto."
            Dim TagString As Boolean = False
            Dim lInnerString As String = String.Empty
            Dim lLastIndex As New Integer

            lLastIndex = -1
            For Each lChar In NameFormat
                lLastIndex += 1
                If lChar = "[" Then TagString = True

                If TagString Then
                    If lChar = "[" And lInnerString.Contains("[") Then Throw New Exception(STR_ERROR)
                    lInnerString += lChar
                    If lChar = "]" Then
                        If FieldsListBoxControl.Items.Contains(lInnerString) Then
                            TagString = False
                            lInnerString = String.Empty
                        Else
                            ' lLastIndex is the position of ']', so the tag starts at lLastIndex
                            ' minus its length plus one. In "ab[XY]", ']' is at 5 and the tag
                            ' length is 4, so the selection runs from 2 for 4 characters.
                            FormatTextEdit.Select(lLastIndex - (lInnerString.Length - 1), lInnerString.Length)
                            FormatTextEdit.Focus()
                            Throw New Exception(String.Format("No existe el campo: {0}", lInnerString))
                        End If

                    End If
                Else
                    If lChar = "]" Then Throw New Exception(STR_ERROR)
                End If
            Next

            If TagString Then Throw New Exception(STR_ERROR)

            ' Runs only after the tag scan has passed and checks the whole text, tags included.
            For Each lInvalidChar In Path.GetInvalidFileNameChars
                If NameFormat.Contains(lInvalidChar) Then Throw New Exception("Existen caracteres no válidos para nombres de archivos.")
            Next

            Return True
        Catch ex As Exception
            ' Each failure above ends up here, so the user sees one message and the caller gets
            ' False.
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts at the caret without replacing selected text, then puts the caret at the end of the
    ''' whole text rather than just after the insert.
    ''' </summary>
    Private Sub InsertString(DevTextEdit As TextEdit, StringValue As String)
        DevTextEdit.Text = DevTextEdit.Text.Insert(DevTextEdit.SelectionStart, StringValue)
        DevTextEdit.SelectionStart = DevTextEdit.Text.Length
    End Sub
End Class
