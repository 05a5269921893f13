Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer.DIOT
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT

Namespace BusinessLayer.DIOT

    ''' <summary>The accounts of a chart that the DIOT reads supplier operations from (DIOT third-party accounts screen).</summary>
    Public Class CLS_CuentasTerceros_BAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_CuentasTerceros_DAL
            Return New CLS_CuentasTerceros_DAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>The accounts chosen for the chart of that origin (NumeroCuenta, Origen).</summary>
        Public Function getCuentasTerceros(ByVal Origen As String) As DataTable
            Return Dal().GetByOrigen(Origen)
        End Function

        ''' <summary>Forgets every account chosen for the chart of that origin.</summary>
        Public Function Delete(ByVal Origen As String) As Integer
            Return Dal().DeleteByOrigen(Origen)
        End Function

        Public Function Save(ByVal Info As CLS_CuentasTerceros_Info) As Integer
            Info.Id = Dal().Insert(Info)
            Return Info.Id
        End Function

    End Class

End Namespace
