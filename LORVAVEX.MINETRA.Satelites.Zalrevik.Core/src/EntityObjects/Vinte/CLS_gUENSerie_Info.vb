' Holds one record that pairs a ClaveUEN with a Serie; unlike the sibling classes, ClaveUEN here
' is stored without trimming or upper-casing.
Namespace EntityObjects.Vinte
    Public Class CLS_gUENSerie_Info
        Public Class FieldName
            Public Const Id As String = "NUM_DOC"
            Public Const ClaveUEN As String = "ClaveUEN"
            Public Const Serie As String = "Serie"
        End Class

        Public Property Id As Integer
        Public Property ClaveUEN As String
        Public Property Serie As String

    End Class
End Namespace
