' Describes one digitized file, with its name, type, size and data id, and FielNames gives each
' member's column name.
Namespace EntityObjects.Digitalizador
    Public Class CLS_Digitalizador_Info
        Public Property Id As Integer 'NUM_DOC
        Public Property Descripcion As String
        Public Property FileFullName As String
        Public Property FileSizeDoc As String
        Public Property FileDataId As Integer
        ''' <summary>
        ''' DocId and BookId are public fields rather than properties, so code that binds or
        ''' reflects only over properties will not see them.
        ''' </summary>
        Public DocId As Integer
        Public BookId As Integer
        Public Property FileName As String
        Public Property FileType As String
        Public Class FielNames
            ''' <summary>
            ''' This record uses NUM_DOC in upper case, unlike Num_Doc in the DIOT records.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Descripcion As String = "Descripcion"
            Public Const FileFullName As String = "FileFullName"
            Public Const FileSizeDoc As String = "FileSizeDoc"
            Public Const FileDataId As String = "FileDataId"
            Public Const DocId As String = "DocId"
            Public Const BookId As String = "BookId"
            Public Const FileName As String = "FileName"
            Public Const FileType As String = "FileType"
        End Class
    End Class
End Namespace
