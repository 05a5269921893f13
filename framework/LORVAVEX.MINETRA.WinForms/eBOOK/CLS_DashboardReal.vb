Imports DevExpress.XtraCharts
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks

Namespace eBOOK
    ''' <summary>
    ''' Opens a saved dashboard: its report, run with the given values, drawn as a chart (the first
    ''' column gives the arguments, each numeric column a series) above the report's rows.
    ''' </summary>
    Public Class CLS_DashboardReal

        ''' <summary>
        ''' Reads the dashboard, then its report, and runs that report once; a missing dashboard or
        ''' report throws before any window opens. The same table feeds both the chart and the grid.
        ''' </summary>
        Public Sub PerformDashboard(ByVal DashboardId As Integer, ByVal Parameters As IList)
            Dim dashboard = (New CLS_DashboardBAL()).GetDashboard(DashboardId)
            If dashboard Is Nothing Then Throw New Exception(String.Format("No existe el tablero {0}", DashboardId))
            Dim reportBal As New CLS_ReportBAL()
            Dim report = reportBal.GetReport(dashboard.ReportId)
            If report Is Nothing Then Throw New Exception(String.Format("No existe el reporte {0}", dashboard.ReportId))
            ' The positional values go to the statement's @parameters in the order those names
            ' first appear in the SQL, so the caller's order must match the statement's.
            Dim data As DataTable = reportBal.ExecuteReport(report.Id, CLS_Report.BuildParameters(report.SQLStatement, Parameters))

            Using form As New DevExpress.XtraEditors.XtraForm()
                form.Text = If(String.IsNullOrEmpty(dashboard.Description), dashboard.Name, dashboard.Description)
                form.Size = New Size(1000, 700)
                form.StartPosition = FormStartPosition.CenterScreen
                ' The grid is added after the chart and docked at the bottom, so it takes its 220
                ' pixels first and the chart fills the rest.
                Dim chart As New ChartControl With {.Dock = DockStyle.Fill, .Name = "DashboardChartControl"}
                chart.Titles.Add(New ChartTitle With {.Text = form.Text})
                ' The series are built from the table's column names and types, and then bind to
                ' those columns through the chart's data source.
                For Each s In ChartSeries(data)
                    chart.Series.Add(s)
                Next
                chart.DataSource = data
                Dim grid As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Bottom, .Height = 220}
                Dim view As New DevExpress.XtraGrid.Views.Grid.GridView()
                grid.MainView = view
                grid.ViewCollection.Add(view)
                view.OptionsBehavior.Editable = False
                grid.DataSource = data
                form.Controls.Add(chart)
                form.Controls.Add(grid)
                ' The dialog blocks until it is closed; leaving the Using block then disposes the
                ' form together with the chart and the grid.
                form.ShowDialog()
            End Using
        End Sub

        ''' <summary>One series per numeric column, over the first column as argument.</summary>
        Public Shared Function ChartSeries(ByVal Data As DataTable) As List(Of Series)
            Dim result As New List(Of Series)
            ' Without a second column there is nothing to plot, so a missing table or a
            ' single-column table gives no series.
            If Data Is Nothing OrElse Data.Columns.Count < 2 Then Return result
            ' Only these exact column types count as numeric; a column of any other type is left
            ' out of the chart.
            Dim numeric As Type() = {GetType(Integer), GetType(Long), GetType(Short), GetType(Decimal), GetType(Double), GetType(Single)}
            Dim argument As String = Data.Columns(0).ColumnName
            ' The first column serves only as the argument, even when it is numeric. Example: with
            ' columns Mes (String), Total (Decimal), Nombre (String) and Cantidad (Integer), this
            ' yields two bar series, Total and Cantidad, over Mes.
            For Each column As DataColumn In Data.Columns.Cast(Of DataColumn)().Skip(1)
                If numeric.Contains(column.DataType) Then
                    result.Add(New Series(column.ColumnName, ViewType.Bar) With {.ArgumentDataMember = argument, .ValueDataMembersSerializable = column.ColumnName})
                End If
            Next
            Return result
        End Function

    End Class
End Namespace
