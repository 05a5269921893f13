Namespace Common.Classes
    Public Class CLS_FileAccess
        ''' <summary>Asks the user for a file to open; returns its path, or an empty string when cancelled.</summary>
        Public Shared Function PerformOpenFileDialog(ByVal Title As String, ByVal Filter As String, ByVal DefaultExt As String) As String
            Using dialog As New OpenFileDialog()
                dialog.Title = Title
                dialog.Filter = Filter
                dialog.DefaultExt = DefaultExt
                dialog.CheckFileExists = True
                If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
            End Using
            Return String.Empty
        End Function

        ''' <summary>Asks the user where to save a file, proposing FileName; returns the path, or an empty string when cancelled.</summary>
        Public Shared Function PerformSaveFileDialog(ByVal Title As String, ByVal Filter As String, ByVal DefaultExt As String, Optional ByVal FileName As String = "") As String
            Using dialog As New SaveFileDialog()
                dialog.Title = Title
                dialog.Filter = Filter
                dialog.DefaultExt = DefaultExt
                dialog.FileName = FileName
                dialog.OverwritePrompt = True
                If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
            End Using
            Return String.Empty
        End Function
    End Class
End Namespace
