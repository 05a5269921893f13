Imports DevExpress.XtraPivotGrid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBOOK
    ''' <summary>Opens a saved OLAP cube: its report's rows in a pivot grid with the cube's row, column and data fields.</summary>
    Public Class CLS_OLAPCube

        ''' <summary>
        ''' Must be set before PerformOlapCube, which looks the cube up by this id.
        ''' </summary>
        Public Property OlapCubeId As Integer

        ''' <summary>Splits a field list of the cube (names separated by commas or semicolons).</summary>
        Public Shared Function SplitFields(ByVal Fields As String) As List(Of String)
            ' An empty or blank list gives no names, so that pivot area gets no fields.
            If String.IsNullOrWhiteSpace(Fields) Then Return New List(Of String)
            ' Blank entries and surrounding spaces are dropped: "Region; Year,,Sales " gives
            ' Region, Year and Sales.
            Return Fields.Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(f) f.Trim()).Where(Function(f) f.Length > 0).ToList()
        End Function

        Public Sub PerformOlapCube()
            ' The lookup filters by Id only and uses the first match; no match throws before any
            ' window opens.
            Dim cube = (New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_OLAPCube()).FindBy(New CLS_OLAPCubeInfo With {.Id = OlapCubeId}).FirstOrDefault()
            If cube Is Nothing Then Throw New Exception(String.Format("No existe el cubo {0}", OlapCubeId))
            ' The report runs with no parameter values.
            Dim data As DataTable = (New CLS_ReportBAL()).ExecuteReport(cube.ReportId)

            Using form As New DevExpress.XtraEditors.XtraForm()
                form.Text = If(String.IsNullOrEmpty(cube.Description), cube.Name, cube.Description)
                form.Size = New Size(1000, 650)
                form.StartPosition = FormStartPosition.CenterScreen
                Dim pivot As New PivotGridControl With {.Dock = DockStyle.Fill, .Name = "CubePivotGridControl"}
                ' BeginUpdate and EndUpdate batch the field additions and the data binding into
                ' one update of the pivot grid.
                pivot.BeginUpdate()
                AddFields(pivot, cube.RowFields, PivotArea.RowArea)
                AddFields(pivot, cube.ColumnFields, PivotArea.ColumnArea)
                AddFields(pivot, cube.DataFields, PivotArea.DataArea)
                pivot.DataSource = data
                pivot.EndUpdate()
                Dim excel As New Button With {.Text = "Excel", .Dock = DockStyle.Bottom}
                ' CLS_Excel takes its proposed file name from the control's Name, so the workbook
                ' is offered as CubePivotGridControl_ followed by the time stamp.
                AddHandler excel.Click, Sub() Common.Classes.CLS_Excel.ExportAndOpenExcelFile(pivot)
                form.Controls.Add(pivot)
                form.Controls.Add(excel)
                form.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' Each field's AreaIndex is its position in the list, so the order written in the cube's
        ''' string is the order of the fields in that area.
        ''' </summary>
        Private Shared Sub AddFields(ByVal Pivot As PivotGridControl, ByVal Fields As String, ByVal Area As PivotArea)
            Dim index As Integer = 0
            For Each name In SplitFields(Fields)
                Pivot.Fields.Add(New PivotGridField(name, Area) With {.Name = "field" & name, .AreaIndex = index})
                index += 1
            Next
        End Sub

    End Class
End Namespace
