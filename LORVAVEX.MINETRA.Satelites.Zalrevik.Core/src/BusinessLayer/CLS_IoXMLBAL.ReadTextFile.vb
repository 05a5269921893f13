Namespace BusinessLayer

    Partial Public Class CLS_IoXMLBAL
        ''' <summary>The text of the file, read as UTF-8.</summary>
        Public Function ReadTextFile(ByVal FileName As String) As String
            Return ReadTextFile(FileName, Nothing)
        End Function
    End Class

End Namespace
