Namespace EntityObjects.DIOT

    ''' <summary>An account of the chart (of one origin: ContaNET, Zalrevik …) that holds supplier (third party) balances for the DIOT.</summary>
    Public Class CLS_CuentasTerceros_Info
        Public Property Id As Integer
        Public Property NumeroCuenta As String = ""
        Public Property Origen As String = ""
    End Class

End Namespace
