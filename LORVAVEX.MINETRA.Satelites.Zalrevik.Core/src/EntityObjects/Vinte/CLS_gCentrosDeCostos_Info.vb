' Holds one record with an integer Id and four text values, and lists the column names used to map
' each property. Clave and Identificador are trimmed and upper-cased, while Nombre and Descripcion
' are kept exactly as given.
Namespace EntityObjects.Vinte
    Public Class CLS_gCentrosDeCostos_Info
        Public Class FieldName
            ''' <summary>
            ''' The Id property maps to the NUM_DOC column, not to a column named Id.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Nombre As String = "Nombre"
            Public Const Descripcion As String = "Descripcion"
            Public Const Identificador As String = "Identificador"
        End Class
        Public Property Id As Integer
        Private m_Clave As String
        Public Property Clave As String
            Get
                ' The value is normalized again on read; for example, " ab1 " is returned as
                ' "AB1", and Nothing stays Nothing instead of becoming an empty string.
                Return If(m_Clave Is Nothing, Nothing, m_Clave.Trim.ToUpper)
            End Get
            Set(value As String)
                m_Clave = If(value Is Nothing, Nothing, value.Trim.ToUpper)
            End Set
        End Property
        ''' <summary>
        ''' Nombre and Descripcion get no trimming or case change.
        ''' </summary>
        Public Property Nombre As String
        Public Property Descripcion As String
        Private m_Identificador As String
        Public Property Identificador As String
            Get
                Return If(m_Identificador Is Nothing, Nothing, m_Identificador.Trim.ToUpper)
            End Get
            Set(value As String)
                m_Identificador = If(value Is Nothing, Nothing, value.Trim.ToUpper)
            End Set
        End Property
    End Class
End Namespace
