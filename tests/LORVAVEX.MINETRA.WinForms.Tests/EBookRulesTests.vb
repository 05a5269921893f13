Imports LORVAVEX.MINETRA.WinForms.eBOOK
Imports Xunit

Public Class EBookRulesTests

    <Fact>
    Public Sub ReportParameters_TakeThePositionalValuesInTheOrderTheStatementNamesThem()
        Dim sql = "SELECT * FROM gMaestra WHERE Año = @Year AND Origen IN (SELECT value FROM dbo.Split(@Tipos)) AND Usuario = @User AND Año2 = @year"
        Dim values = CLS_Report.BuildParameters(sql, New ArrayList From {"2024", "Clientes,Proveedores", "ABC"})
        Assert.Equal(3, values.Count)
        Assert.Equal("2024", values("@Year"))
        Assert.Equal("Clientes,Proveedores", values("@Tipos"))
        Assert.Equal("ABC", values("@User"))
    End Sub

    <Fact>
    Public Sub ReportParameters_IgnoreSystemVariables_AndMissingValues()
        Dim values = CLS_Report.BuildParameters("SELECT @@ROWCOUNT, @a, @b", New ArrayList From {1})
        Assert.Equal(1, values.Count)
        Assert.Equal(1, values("@a"))
        Assert.Empty(CLS_Report.BuildParameters("SELECT @a", Nothing))
    End Sub

    <Fact>
    Public Sub CubeFieldLists_SplitOnCommasAndSemicolons()
        Assert.Equal({"Año", "Mes", "RFC"}, CLS_OLAPCube.SplitFields(" Año, Mes;RFC ,"))
        Assert.Empty(CLS_OLAPCube.SplitFields(Nothing))
    End Sub

    <Fact>
    Public Sub DashboardSeries_AreTheNumericColumnsOverTheFirstColumn()
        Dim data As New DataTable()
        data.Columns.Add("Mes", GetType(String))
        data.Columns.Add("Empresa", GetType(Decimal))
        data.Columns.Add("Nota", GetType(String))
        data.Columns.Add("SAT", GetType(Integer))
        Dim series = CLS_DashboardReal.ChartSeries(data)
        Assert.Equal({"Empresa", "SAT"}, series.Select(Function(s) s.Name))
        Assert.All(series, Sub(s) Assert.Equal("Mes", s.ArgumentDataMember))
    End Sub

End Class
