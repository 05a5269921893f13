' Holds one transport record (customs office and entry number, carrier identity, transport country
' and identifier, actual payment date) as plain properties. FieldNames gives the column name for
' each property, so callers can map rows to this object without literal strings.
Namespace EntityObjects.DIOT


    Public Class CLS_TransporteMercancias_Info
        Public Property Id As Integer
        Public Property Clave As String
        Public Property PatenteAduana As String
        Public Property NumeroPedimento As String

        Public Property SeccionAduanera As String

        Public Property RFCTransportista As String

        Public Property CURPTransportista As String

        Public Property NombreTransportista As String

        Public Property ClavePaísTransporte As String

        Public Property IdentificadorTransporte As String

        ''' <summary>
        ''' Date is a value type, so an unset payment date reads as the minimum Date value rather
        ''' than Nothing.
        ''' </summary>
        Public Property FechaPagoReal As Date

        Public Class FieldNames
            ''' <summary>
            ''' Id maps to column Num_Doc; every other constant matches its property's name,
            ''' including the accented ClavePaísTransporte.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const Clave As String = "Clave"
            Public Const PatenteAduana As String = "PatenteAduana"
            Public Const NumeroPedimento As String = "NumeroPedimento"
            Public Const SeccionAduanera As String = "SeccionAduanera"
            Public Const RFCTransportista As String = "RFCTransportista"
            Public Const CURPTransportista As String = "CURPTransportista"
            Public Const NombreTransportista As String = "NombreTransportista"
            Public Const ClavePaísTransporte As String = "ClavePaísTransporte"
            Public Const IdentificadorTransporte As String = "IdentificadorTransporte"
            Public Const FechaPagoReal As String = "FechaPagoReal"
        End Class
    End Class
End Namespace
