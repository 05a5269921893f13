' Holds one record with an integer Id, two normalized keys (Identificador and ClaveUEN) and two
' free-text fields, along with the column names for each property. Both keys are trimmed and
' upper-cased on set and on get, so comparisons against them are not affected by case or
' surrounding spaces.
Namespace EntityObjects.Vinte
    Public Class CLS_gGruposCC_Info
        Public Class FieldName
            ''' <summary>
            ''' As in the sibling classes, Id maps to the NUM_DOC column.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Identificador As String = "Identificador"
            Public Const Nombre As String = "Nombre"
            Public Const Descripcion As String = "Descripcion"
            Public Const ClaveUEN As String = "ClaveUEN"
        End Class

        Public Property Id As Integer
        Private m_Identificador As String
        Public Property Identificador As String
            Get
                Return If(m_Identificador Is Nothing, Nothing, m_Identificador.Trim.ToUpper)
            End Get
            Set(value As String)
                ' Setting " x1 " stores "X1", and setting Nothing stores Nothing, so no error is
                ' raised for a missing value.
                m_Identificador = If(value Is Nothing, Nothing, value.Trim.ToUpper)
            End Set
        End Property

        ''' <summary>
        ''' Nombre and Descripcion are stored exactly as assigned.
        ''' </summary>
        Public Property Nombre As String

        Public Property Descripcion As String
        Private m_ClaveUEN As String
        Public Property ClaveUEN As String
            Get
                ' ClaveUEN follows the same trim and upper-case rule as Identificador.
                Return If(m_ClaveUEN Is Nothing, Nothing, m_ClaveUEN.Trim.ToUpper)
            End Get
            Set(value As String)
                m_ClaveUEN = If(value Is Nothing, Nothing, value.Trim.ToUpper)
            End Set
        End Property
    End Class
End Namespace
