' Lets the user pick a file and enter a description, then publishes them as a digital document for
' the book and document identifiers set on the form. The file picker puts the chosen path into the
' file box. The accept button validates the form, checks that the file exists, builds an info
' record with the file's name, extension and formatted size, and passes it to the business layer's
' Save along with the connection string. BookId, DocId and ConnectionString are read straight into
' that save, so callers set them before showing the form.
Imports DevExpress
Imports LORVAVEX.MINETRA.WinForms

Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Digitalizador
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Digitalizador

Namespace Digitalizador
Public Class DigitalDocumentForm
    Inherits eBookGeneralRibbonForm
    ''' <summary>
    ''' Starting folder for the file picker, applied only when it is non-empty and the folder
    ''' exists; otherwise the dialog opens in its own default folder.
    ''' </summary>
    Private DirPathInicialDigitalizador As String = String.Empty
    Public Property BookId As Integer
    Public Property DocId As Integer
    Public Property ConnectionString As String

    Private Sub xGDC520010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Name = Me.Name
    End Sub

    Private Sub SimpleButtonCancelar_Click(sender As Object, e As EventArgs) Handles SimpleButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub SimpleButtonAceptar_Click(sender As Object, e As EventArgs) Handles SimpleButtonAceptar.Click
        Try
            If FormIsValid() Then
                Cursor = Cursors.WaitCursor
                lblMessage.Text = "Publicando archivo Documento Digital..."
                lblMessage.ForeColor = Color.Green
                ' Processes pending messages so the green status text is painted before the
                ' blocking save starts.
                Application.DoEvents()
                '
                Dim oDigitalizador_BAL As New CLS_Digitalizador_BAL With {.ConnectionString = ConnectionString}
                Dim Digitalizador As New CLS_Digitalizador_Info

                Dim sFilePath As String = ButtonEditArchivo.Text
                Dim FileToUpload = New IO.FileInfo(sFilePath)

                If FileToUpload.Exists = True Then
                    Try
                        Digitalizador.BookId = BookId
                        Digitalizador.DocId = DocId
                        Digitalizador.Descripcion = TextEditDescripcion.Text.Trim()
                        Digitalizador.FileFullName = sFilePath
                        ' Files over 3 MB make this call throw, and the inner Catch shows that
                        ' message, so the form stays open with the red label set by the size
                        ' check.
                        Digitalizador.FileSizeDoc = ObtenTamañoArchivo(sFilePath)
                        ' For a path ending in "report.pdf", FileName becomes "report" and
                        ' FileType becomes ".pdf", with the leading dot kept.
                        Digitalizador.FileName = IO.Path.GetFileNameWithoutExtension(sFilePath)
                        Digitalizador.FileType = IO.Path.GetExtension(sFilePath)

                        oDigitalizador_BAL.Save(Digitalizador, ConnectionString)
                        lblMessage.Text = ""

                        MessageBox.Show("Archivo de Documento Digital publicado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Setting the result before closing lets a caller that opened the form
                        ' with ShowDialog tell a publish apart from a cancel.
                        DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Catch ex As Exception
                        Cursor = Cursors.Default
                        MessageBox.Show(ex.Message)
                    End Try
                Else
                    Cursor = Cursors.Default
                    MessageBox.Show("No encuentro el archivo", "Informacion")
                End If
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            ' Errors outside the inner block, such as an invalid path in FileInfo, are rethrown
            ' with the handler name as a prefix.
            Throw New Exception(String.Format("SimpleButtonAceptar_Click: {0}", ex.Message))
        End Try
    End Sub

    Private Function FormIsValid() As Boolean
        Try
            If String.IsNullOrEmpty(ButtonEditArchivo.Text) Then
                MessageBox.Show("Favor de seleccionar el archivo", "Informacion")
                Return False
            End If

            ' A description of only spaces fails this check, so the saved description is never
            ' empty after the Trim.
            If String.IsNullOrWhiteSpace(TextEditDescripcion.Text) Then
                MessageBox.Show("Favor de capturar la descripción", "Informacion")
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("FormIsValid: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Dividing by 1024 twice picks the unit. For example, 1,572,864 bytes is 1536 KB, which is
    ''' above 1024, so it gives "1.5 Mb". 512,000 bytes gives "500 Kb", and exactly 1,048,576 bytes
    ''' gives "1024 Kb".
    ''' </summary>
    Private Function ObtenTamañoArchivo(FileFullPath As String) As String
        Try
            Dim FileToUpload = New IO.FileInfo(FileFullPath)

            If FileToUpload.Exists Then
                'Valida si el archivo es mayor a 3 MB (3,145,728 bytes)
                If FileToUpload.Length > 3145728 Then
                    lblMessage.Text = "Archivo muy grande"
                    lblMessage.ForeColor = Color.Red
                    Throw New Exception("El archivo no puede ser mayor a 3 MB")
                Else
                    'Valida si el archivo es mayor a 1 MB (1,048,576 bytes)
                    If (FileToUpload.Length / 1024) > 1024 Then
                        Return (Math.Round(FileToUpload.Length / 1024 / 1024, 2)).ToString + " Mb"
                    Else
                        Return (Math.Round(FileToUpload.Length / 1024, 2)).ToString + " Kb"
                    End If
                End If
            Else
                ' A missing file yields an empty size rather than an error.
                Return String.Empty
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    Private Sub ButtonEditArchivo_ButtonPressed(sender As Object, e As XtraEditors.Controls.ButtonPressedEventArgs) Handles ButtonEditArchivo.ButtonPressed
        Dim openFD = New OpenFileDialog

        lblMessage.Text = "Seleccionando archivo..."

        openFD.Multiselect = False
        openFD.Title = "Seleccione archivo"
        openFD.Filter = "Archivos Documento Digital (*.*)|*.*"

        If Not String.IsNullOrEmpty(DirPathInicialDigitalizador) Then
            If IO.Directory.Exists(DirPathInicialDigitalizador) Then
                openFD.InitialDirectory = DirPathInicialDigitalizador
            End If
        End If

        ' The path is replaced only when the user presses OK, so cancelling keeps the earlier
        ' selection.
        If openFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ButtonEditArchivo.Text = openFD.FileName
            lblMessage.Text = "Archivo seleccionado."
        End If
    End Sub
End Class
End Namespace
