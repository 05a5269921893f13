' Holds one container row of a pedimento, keyed by Id, Clave, Patente, Pedimento and
' SeccionAduanera, with FieldNames giving each property's column name.
Namespace EntityObjects.DIOT
    Public Class CLS_Contenedores_Info
        Public Property Id As Integer
        Public Property Clave As String
        Public Property Patente As String
        Public Property Pedimento As String
        Public Property SeccionAduanera As String
        Public Property NumContenedor As String
        Public Property TipoContenedor As Double
        Public Property FechaPagoReal As DateTime

        Public Class FieldNames
            ''' <summary>
            ''' Id maps to the Num_Doc column; every other constant equals its property name.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const Clave As String = "Clave"
            Public Const Patente As String = "Patente"
            Public Const Pedimento As String = "Pedimento"
            Public Const SeccionAduanera As String = "SeccionAduanera"
            Public Const NumContenedor As String = "NumContenedor"
            Public Const TipoContenedor As String = "TipoContenedor"
            Public Const FechaPagoReal As String = "FechaPagoReal"

        End Class
    End Class
End Namespace
