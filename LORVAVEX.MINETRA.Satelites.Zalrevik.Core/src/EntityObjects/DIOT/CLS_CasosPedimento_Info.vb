' Holds one case row of a pedimento record, identified by Id together with Clave, Patente,
' Pedimento and SeccionAduanera, with a nested FieldNames class giving the column name each
' property is stored under.
Namespace EntityObjects.DIOT
    Public Class CLS_CasosPedimento_Info
        ''' <summary>
        ''' DocId
        ''' </summary>
        Public Property Id As Integer
        Public Property Clave As String
        Public Property Patente As String
        Public Property Pedimento As String
        Public Property SeccionAduanera As String
        Public Property ClaveCaso As String
        Public Property IdentificadorCaso As String
        Public Property TipoPedimento As Double
        Public Property ComplementoCaso As String
        ''' <summary>
        ''' DateTime is a value type, so an instance whose date is never set holds DateTime.MinValue
        ''' rather than Nothing.
        ''' </summary>
        Public Property FechaValidacionPagoR As DateTime

        Public Class FieldNames
            ''' <summary>
            ''' Id is the only property whose column name differs from its own name; it is read and
            ''' written as Num_Doc.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const Clave As String = "Clave"
            Public Const Patente As String = "Patente"
            Public Const Pedimento As String = "Pedimento"
            Public Const SeccionAduanera As String = "SeccionAduanera"
            Public Const ClaveCaso As String = "ClaveCaso"
            Public Const IdentificadorCaso As String = "IdentificadorCaso"
            Public Const TipoPedimento As String = "TipoPedimento"
            Public Const ComplementoCaso As String = "ComplementoCaso"
            Public Const FechaValidacionPagoR As String = "FechaValidacionPagoR"
        End Class
    End Class
End Namespace
