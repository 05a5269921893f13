' Holds one record with an integer Id, a Clave key and two free-text fields, and lists their
' column names. Clave is trimmed and upper-cased when set and when read, while Nombre and
' Descripcion keep their original text.
Namespace EntityObjects.Vinte
    Public Class CLS_gUEN_Info
        Public Class FieldName
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Nombre As String = "Nombre"
            Public Const Descripcion As String = "Descripcion"
        End Class
        Public Property Id As Integer
        Private m_Clave As String
        Public Property Clave As String
            Get
                ' For example, " a " is returned as "A", and Nothing stays Nothing.
                Return If(m_Clave Is Nothing, Nothing, m_Clave.Trim.ToUpper)
            End Get
            Set(value As String)
                m_Clave = If(value Is Nothing, Nothing, value.Trim.ToUpper)
            End Set
        End Property
        ''' <summary>
        ''' Nombre and Descripcion are not normalized.
        ''' </summary>
        Public Property Nombre As String
        Public Property Descripcion As String
    End Class
End Namespace
