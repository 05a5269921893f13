' Holds one record that links a normalized ClaveUEN to a grouping, given by an integer id and a
' name, and lists the column names for these fields.
Namespace EntityObjects.Vinte
    Public Class CLS_gUENAgrupacion_Info
        Public Class FieldName
            Public Const Id As String = "NUM_DOC"
            Public Const ClaveUEN As String = "ClaveUEN"
            Public Const AgrupacionId As String = "AgrupacionId"
            ''' <summary>
            ''' The matching property is named NombreAgrupacion, not AgrupacionNombre.
            ''' </summary>
            Public Const AgrupacionNombre As String = "AgrupacionNombre"
        End Class
        Public Property Id As Integer

        Private m_ClaveUEN As String
        Public Property ClaveUEN As String
            Get
                ' For example, " u1 " is returned as "U1"; Nothing passes through unchanged.
                Return If(m_ClaveUEN Is Nothing, Nothing, m_ClaveUEN.Trim.ToUpper)
            End Get
            Set(value As String)
                m_ClaveUEN = If(value Is Nothing, Nothing, value.Trim.ToUpper)
            End Set
        End Property
        Public Property AgrupacionId As Integer
        Public Property NombreAgrupacion As String

    End Class
End Namespace
