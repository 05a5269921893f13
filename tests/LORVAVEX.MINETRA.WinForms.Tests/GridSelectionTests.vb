Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms.Common
Imports Xunit

''' <summary>
''' Checks that GridCheckBoxRowSelector reports the rows selected in a GridView: how many there are,
''' their row handles and the rows behind them in grid order, and whether all rows are selected.
''' NewGrid binds a three-row DataTable, so handles 0 to 2 are Ana, Beto and Carla.
''' </summary>
Public Class GridSelectionTests

    Private Shared Function NewGrid(ByRef view As GridView) As GridControl
        Dim table As New DataTable()
        table.Columns.Add("Id", GetType(Integer))
        table.Columns.Add("Nombre", GetType(String))
        table.Rows.Add(1, "Ana")
        table.Rows.Add(2, "Beto")
        table.Rows.Add(3, "Carla")
        Dim grid As New GridControl()
        view = New GridView()
        grid.MainView = view
        grid.ViewCollection.Add(view)
        grid.DataSource = table
        Return grid
    End Function

    <Fact>
    Public Sub CheckedRows_AreTheSelectedRows_InGridOrder()
        Dim view As GridView = Nothing
        Using grid = NewGrid(view)
            Dim selector As New GridCheckBoxRowSelector(view)
            Assert.Equal(0, selector.SelectedCount)
            ' Rows 2 and then 0 are selected, yet the selector's index 0 gives handle 0, so
            ' results follow grid order rather than selection order.
            view.SelectRow(2)
            view.SelectRow(0)
            Assert.Equal(2, selector.SelectedCount)
            Assert.Equal(0, selector.GetSelectedHandler(0))
            Assert.Equal(2, selector.GetSelectedHandler(1))
            Assert.Equal("Ana", CType(selector.GetSelectedRow(0), DataRowView)("Nombre"))
            Assert.Equal("Carla", CType(selector.GetSelectedRow(1), DataRowView)("Nombre"))
            Assert.False(selector.IsSelectedAll)
            view.SelectRow(1)
            ' Selecting the last unselected row makes IsSelectedAll True.
            Assert.True(selector.IsSelectedAll)
        End Using
    End Sub

End Class
