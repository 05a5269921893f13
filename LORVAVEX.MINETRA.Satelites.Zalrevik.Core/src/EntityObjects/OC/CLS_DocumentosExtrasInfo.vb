' Pairs a purchase-order line (Num_Compra, NumPartida) with a list of attached file names held in
' CLS_DocumentosExtrasDETInfo.
Namespace EntityObjects.OC
Public Class CLS_DocumentosExtrasDETInfo
    Public Class FieldNames
        Public Const Id As String = "Num_Doc"
        Public Const Archivo As String = "Archivo"
    End Class
#Region "Propiedades"
    Public Property Id As Integer
    Public Property Archivo As String
#End Region

End Class

Public Class CLS_DocumentosExtrasInfo
    Public Class FieldNames
        Public Const Id As String = "Num_Doc"
        Public Const Num_Compra As String = "Num_Compra"
        Public Const NumPartida As String = "NumPartida"
    End Class
#Region "Propiedades"
    Public Property Id As Integer
    Public Property Num_Compra As String
    Public Property NumPartida As String
    ''' <summary>
    ''' Detalle starts as Nothing and has no column constant in FieldNames.
    ''' </summary>
    Public Property Detalle As List(Of CLS_DocumentosExtrasDETInfo)
#End Region
End Class
End Namespace
