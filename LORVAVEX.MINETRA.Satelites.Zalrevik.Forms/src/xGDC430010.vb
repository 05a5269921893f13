Imports System.IO
Imports System.Text.RegularExpressions
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' Runs a T-SQL script (opened from a file or typed) against the system database, batch by batch:
''' the batches are separated by lines that hold only GO.
''' </summary>
Public Class xGDC430010

    Private Sub xGDC430010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Name
    End Sub

    Private Sub OpenBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles OpenBarButtonItem.ItemClick
        Using Dialog As New OpenFileDialog
            Dialog.Filter = "Script SQL (*.sql)|*.sql|Todos los archivos (*.*)|*.*"
            If Dialog.ShowDialog(Me) = DialogResult.OK Then ScriptMemoEdit.Text = File.ReadAllText(Dialog.FileName)
        End Using
    End Sub

    Private Sub RunBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RunBarButtonItem.ItemClick
        If String.IsNullOrWhiteSpace(ScriptMemoEdit.Text) Then
            MessageBox.Show("No hay script que ejecutar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Nothing runs unless the user answers Yes.
        If MessageBox.Show("¿Confirma que desea ejecutar el script en la base de datos del sistema?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' Counts only the non-empty batches that completed. The error message uses it to name the
        ' failing batch, so a failure in the second non-empty batch reports block 2.
        Dim Done As Integer = 0
        Try
            ' With Multiline, ^ and $ match at each line, and IgnoreCase also accepts go or Go.
            ' "A\nGO\nB" splits into "A\n" and "\nB". A line such as "GO 5" is not a separator.
            Dim Batches As String() = Regex.Split(ScriptMemoEdit.Text, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            For Each Batch As String In Batches
                ' Blank pieces, such as text after a trailing GO, are skipped and not counted.
                If String.IsNullOrWhiteSpace(Batch) Then Continue For
                ' Each batch is sent in its own call to the system database. The first exception
                ' ends the loop, so later batches are not sent.
                SqlHelper.ExecuteNonQuery(Batch, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                Done += 1
            Next
            MessageBox.Show(String.Format("Script ejecutado: {0} bloque(s).", Done), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error en el bloque {0}: {1}", Done + 1, ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The cursor is restored after success and after failure.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
