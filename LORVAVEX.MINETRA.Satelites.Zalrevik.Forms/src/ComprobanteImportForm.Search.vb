Partial Public Class ComprobanteImportForm

    ''' <summary>The program the imported documents are logged under.</summary>
    Private ProgramName As String = "Zalrevik"

    ''' <summary>
    ''' The search of the three folders for every company of the multi-company configuration (run on CallBack's
    ''' thread by the search button), within the form's dates, moving each file when done.
    ''' </summary>
    Private Sub SearchProcess()
        Dim Finicio As Date = Nothing
        Dim Ffin As Date = Date.Now
        If Not String.IsNullOrEmpty(FiniTextEdit.Text) Then Finicio = Date.Parse(FiniTextEdit.EditValue)
        If Not String.IsNullOrEmpty(FfinTextEdit.Text) Then Ffin = Date.Parse(FfinTextEdit.EditValue)
        GetDirectoryAllFiles(ImportXmlPathButtonEdit.Text, ImportXMLRecibidasEdit.Text, ImportXMLRecibosEdit.Text,
                             ImportProcesedPathButtonEdit.Text, ImportErrorPathButtonEdit.Text, 0, "", Finicio, Ffin, True)
    End Sub

End Class
