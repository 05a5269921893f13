Namespace Common.Classes
    Public Class CLS_Excel
        ''' <summary>
        ''' Exports what a grid or pivot grid shows to the workbook the user chooses in the save dialog and opens it;
        ''' nothing is written when the dialog is cancelled.
        ''' </summary>
        Public Shared Sub ExportAndOpenExcelFile(ByVal ExportControl As Object)
            Dim name As String = If(TryCast(ExportControl, Control)?.Name, "Export")
            Dim filePath As String = CLS_FileAccess.PerformSaveFileDialog("Exportar a Excel", "Libro de Excel (*.xlsx)|*.xlsx", ".xlsx", String.Format("{0}_{1:yyyyMMddHHmmss}.xlsx", name, Date.Now))
            If String.IsNullOrEmpty(filePath) Then Return
            ExportControl.ExportToXlsx(filePath)
            OpenExcelFile(filePath)
        End Sub

        ''' <summary>Opens a workbook with the program the system associates with it.</summary>
        Public Shared Sub OpenExcelFile(ByVal FilePath As String)
            Try
                Process.Start(New ProcessStartInfo(FilePath) With {.UseShellExecute = True})
            Catch ex As Exception
                MessageBox.Show(String.Format("El archivo se guardó en {0}, pero no se pudo abrir: {1}", FilePath, ex.Message), "Excel", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub
    End Class
End Namespace
