' Holds one row that ties a Fraccion and its SecuenciaFraccion to a ClaveContribucion, FormaPago
' and ImportePago, keyed like the other DIOT records by Id, Clave, Patente, Pedimento and
' SeccionAduanera, with FieldNames giving each property's column name.
Namespace EntityObjects.DIOT
    Public Class CLS_ContribucionesNivelPartida_Info
        ''' <summary>
        ''' DocId
        ''' </summary>
        Public Property Id As Integer
        Public Property Clave As String
        Public Property Patente As String
        Public Property Pedimento As String
        Public Property SeccionAduanera As String
        Public Property Fraccion As String
        Public Property SecuenciaFraccion As Double
        Public Property ClaveContribucion As Double
        Public Property FormaPago As Double
        ''' <summary>
        ''' ImportePago is a Double, so sums of these amounts carry binary floating-point rounding.
        ''' </summary>
        Public Property ImportePago As Double
        Public Property FechaPagoReal As DateTime

        Public Class FieldNames
            ''' <summary>
            ''' Id maps to the Num_Doc column; the other constants repeat their property names.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const Clave As String = "Clave"
            Public Const Patente As String = "Patente"
            Public Const Pedimento As String = "Pedimento"
            Public Const SeccionAduanera As String = "SeccionAduanera"
            Public Const Fraccion As String = "Fraccion"
            Public Const SecuenciaFraccion As String = "SecuenciaFraccion"
            Public Const ClaveContribucion As String = "ClaveContribucion"
            Public Const FormaPago As String = "FormaPago"
            Public Const ImportePago As String = "ImportePago"
            Public Const FechaPagoReal As String = "FechaPagoReal"
        End Class
    End Class
End Namespace
