Namespace EntityObjects.Digitalizador
    ''' <summary>
    ''' Objeto que representa las notas o observaciones del documento o tarea de digitalización
    ''' </summary>
    Public Class CLS_gNotasInfo
        Public Property Id As Integer
        Public Property Nota As String
        ''' <summary>
        ''' DocId is a Double here, while Id is an Integer.
        ''' </summary>
        Public Property DocId As Double
        Public Class FieldNames
            ''' <summary>
            ''' Id maps to Num_Doc, not to a column named Id.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const Nota As String = "Nota"
            Public Const DocId As String = "DocId"
        End Class
End Class
End Namespace
