Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer.DIOT
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT

Namespace BusinessLayer.DIOT

    ''' <summary>The accounts of a chart that the DIOT reads supplier operations from (DIOT third-party accounts screen).</summary>
    Public Class CLS_CuentasTerceros_BAL

        Public Property ConnectionString As String

        ''' <summary>The SAT grouping codes (código agrupador) of supplier and creditor accounts: the accounts that hold third-party operations.</summary>
        Public ReadOnly Property CuentasTerceros As String() = {"201", "201.01", "201.02", "201.03", "201.04", "205", "205.01", "205.02", "205.03", "205.04"}

        Private Function Dal() As CLS_CuentasTerceros_DAL
            Return New CLS_CuentasTerceros_DAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>The accounts chosen for the chart of that origin, as the chart lists them (the columns of
        ''' CLS_DIOT_BAL.getCatalogoCuentas: Cuenta, Nivel, NumeroCuenta, Descripcion, CodigoAgrupador), so that the
        ''' screen can move rows between the two.</summary>
        Public Function getCuentasTerceros(ByVal Origen As String) As DataTable
            Dim Elegidas = Dal().GetByOrigen(Origen).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r("NumeroCuenta"))).ToList()
            Dim Catalogo = New CLS_DIOT_BAL With {.ConnectionString = ConnectionString}.getCatalogoCuentas(Origen)
            Dim dt = Catalogo.Clone()
            For Each r As DataRow In Catalogo.Rows
                If Elegidas.Contains(Convert.ToString(r("NumeroCuenta"))) Then dt.ImportRow(r)
            Next
            Return dt
        End Function

        ''' <summary>Forgets every account chosen for the chart of that origin.</summary>
        Public Function Delete(ByVal Origen As String, Optional ByVal Transaction As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction = Nothing) As Integer
            Return Dal().DeleteByOrigen(Origen, Transaction)
        End Function

        Public Function Save(ByVal Info As CLS_CuentasTerceros_Info, Optional ByVal Transaction As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction = Nothing) As Integer
            Info.Id = Dal().Insert(Info, Transaction)
            Return Info.Id
        End Function

    End Class

End Namespace
