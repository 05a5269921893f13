Imports System.IO
Imports System.Text

Namespace BusinessLayer

    ''' <summary>Writes files for the forms (attachments, templates, XML); the folder is created when missing.</summary>
    Public Class CLS_FileAccess

        ''' <summary>Writes the bytes to the file, replacing it. True when written; errors are thrown.</summary>
        Public Shared Function WriteFile(fileName As String, data As Byte()) As Boolean
            CreateFolder(fileName)
            File.WriteAllBytes(fileName, If(data, New Byte() {}))
            Return True
        End Function

        ''' <summary>Writes the text to the file in UTF-8, replacing it. True when written; errors are thrown.</summary>
        Public Shared Function WriteTextFile(fileName As String, text As String) As Boolean
            CreateFolder(fileName)
            File.WriteAllText(fileName, If(text, String.Empty), New UTF8Encoding(False))
            Return True
        End Function

        Private Shared Sub CreateFolder(fileName As String)
            Dim folder As String = Path.GetDirectoryName(fileName)
            If Not String.IsNullOrEmpty(folder) AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        End Sub

    End Class

    Public Class CLS_Xml

        ''' <summary>Saves an XML document given as text to a file (UTF-8); text that is not XML throws.</summary>
        Public Shared Sub WriteXMLString(fileName As String, xml As String)
            Dim doc As New System.Xml.XmlDocument()
            doc.LoadXml(xml)
            Dim folder As String = Path.GetDirectoryName(fileName)
            If Not String.IsNullOrEmpty(folder) AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            doc.Save(fileName)
        End Sub

    End Class

End Namespace
