Namespace Common.Classes
    Public Class CLS_Directory
        ''' <summary>Asks the user for a folder; returns its path, or an empty string when cancelled.</summary>
        Public Shared Function SelectPath() As String
            Using dialog As New FolderBrowserDialog()
                dialog.ShowNewFolderButton = True
                If dialog.ShowDialog() = DialogResult.OK Then Return dialog.SelectedPath
            End Using
            Return String.Empty
        End Function
    End Class
End Namespace
