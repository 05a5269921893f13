Namespace EntityObjects

    Partial Public Class CLS_AgrupacionesInfo
        ''' <summary>The group's record number (as the monthly screens name it).</summary>
        Public ReadOnly Property IDAgrupacion As Integer
            Get
                Return Id
            End Get
        End Property

        ''' <summary>The origin as a number: 1 Clientes, 2 Proveedores, 3 Recibos de Nómina, 0 any other.</summary>
        Public ReadOnly Property IDOrigen As Integer
            Get
                Return Array.IndexOf(New String() {"Clientes", "Proveedores", "Recibos de Nómina"}, If(Origen, "").Trim) + 1
            End Get
        End Property
    End Class

End Namespace
