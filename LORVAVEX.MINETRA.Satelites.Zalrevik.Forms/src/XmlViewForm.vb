Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

''' <summary>
''' Shows the XML of one voucher (gMaestraInfo.XML), indented when it parses, and saves it to a
''' file. The callers set gMaestraInfo before ShowDialog.
''' </summary>
Public Class XmlViewForm

    Public Property gMaestraInfo As CLS_gMaestraInfo

    ''' <summary>The text the form shows; CancelAckForm shows the cancellation receipt instead.</summary>
    Protected Overridable Function GetXmlText() As String
        Return If(gMaestraInfo Is Nothing, String.Empty, gMaestraInfo.XML)
    End Function

    Private Sub XmlViewForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Name
        Dim XmlText As String = If(GetXmlText(), String.Empty)
        Try
            XmlMemoEdit.Text = XDocument.Parse(XmlText.Trim()).ToString()
        Catch ex As Exception
            XmlMemoEdit.Text = XmlText
        End Try
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Using Dialog As New SaveFileDialog
            Dialog.Filter = "XML (*.xml)|*.xml"
            If gMaestraInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(gMaestraInfo.uuid) Then Dialog.FileName = gMaestraInfo.uuid & ".xml"
            If Dialog.ShowDialog(Me) = DialogResult.OK Then
                File.WriteAllText(Dialog.FileName, GetXmlText(), New Text.UTF8Encoding(False))
                MessageBox.Show(String.Format("Archivo guardado en: {0}", Dialog.FileName), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
