' Describes a header record (Id, Nombre, IdGrupo) that owns a list of detail rows, each with its
' own Id, a normalized ClaveUEN and a NombreUEN. The nested FieldName.Details constants give the
' column names for the detail rows, separate from the header's names.
Namespace EntityObjects.Vinte
    Public Class CLS_gGruposUsuariosUENS_Info
        Public Class FieldName
            Public Const Id As String = "NUM_DOC"
            Public Const Nombre As String = "Nombre"
            Public Const IdGrupo As String = "IdGrupo"
            Public Class Details
                ''' <summary>
                ''' Detail rows use idDet as their key column, while the header uses NUM_DOC.
                ''' </summary>
                Public Const Id As String = "idDet"
                Public Const ClaveUEN As String = "ClaveUEN"
                Public Const NombreUEN As String = "NombreUEN"
            End Class
        End Class
        Public Property Id As Integer
        Public Property Nombre As String
        ''' <summary>
        ''' IdGrupo is a Double, unlike the Integer Id properties.
        ''' </summary>
        Public Property IdGrupo As Double
        ''' <summary>
        ''' Details is Nothing until a list is assigned.
        ''' </summary>
        Public Property Details As List(Of DetailsInfo)
        Public Class DetailsInfo
            Public Property Id As Integer
            Private m_ClaveUEN As String
            Public Property ClaveUEN As String
                Get
                    ' ClaveUEN is trimmed and upper-cased on both set and get.
                    Return If(m_ClaveUEN Is Nothing, Nothing, m_ClaveUEN.Trim.ToUpper)
                End Get
                Set(value As String)
                    m_ClaveUEN = If(value Is Nothing, Nothing, value.Trim.ToUpper)
                End Set
            End Property
            Public Property NombreUEN As String

        End Class

    End Class
End Namespace
