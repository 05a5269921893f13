Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace eBOOK
    ''' <summary>
    ''' Runs the saved reports (dbREPORTS): with an attached layout (.rpt) through the report engine,
    ''' otherwise as a table in a grid window.
    ''' </summary>
    Public Class CLS_Report

        ''' <summary>The database the report runs on; empty means the system database.</summary>
        Public connectionString As String

        ''' <summary>
        ''' Gives each value of a positional parameter list to the statement's @parameters, in the order
        ''' the parameters first appear in it.
        ''' </summary>
        Public Shared Function BuildParameters(ByVal SQLStatement As String, ByVal Values As IList) As Hashtable
            Dim result As New Hashtable(StringComparer.OrdinalIgnoreCase)
            If Values Is Nothing OrElse String.IsNullOrEmpty(SQLStatement) Then Return result
            Dim names = Regex.Matches(SQLStatement, "(?<![@\w])@\w+").Cast(Of Match)().Select(Function(m) m.Value).
                Distinct(StringComparer.OrdinalIgnoreCase).ToList()
            For i As Integer = 0 To Math.Min(names.Count, Values.Count) - 1
                result(names(i)) = Values(i)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Runs report ReportId with the positional Parameters. With FileId (an attached layout) the
        ''' report opens in the report viewer; otherwise its rows open in a grid window.
        ''' </summary>
        Public Sub PerformReport(ByVal ReportId As Integer, ByVal Parameters As IList, ByVal Mode As Integer, Optional ByVal FileId As Integer = 0)
            Dim reportBal As New CLS_ReportBAL With {.ConnectionString = Me.connectionString}
            Dim report = reportBal.GetReport(ReportId)
            If report Is Nothing Then Throw New Exception(String.Format("No existe el reporte {0}", ReportId))
            Dim values As Hashtable = BuildParameters(report.SQLStatement, Parameters)
            Dim data As DataTable = reportBal.ExecuteReport(ReportId, values)

            If FileId > 0 Then
                Dim layout = (New CLS_FileAttach With {.ConnectionString = Me.connectionString}).GetFileAttach(FileId)
                If layout IsNot Nothing AndAlso layout.FileData IsNot Nothing Then
                    Dim rptPath As String = IO.Path.Combine(IO.Path.GetTempPath(), String.Format("{0}_{1}.rpt", report.Name, FileId))
                    IO.File.WriteAllBytes(rptPath, layout.FileData)
                    Dim document As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
                    document.Load(rptPath)
                    document.SetDataSource(data)
                    For Each key In values.Keys
                        document.SetParameterValue(CStr(key), values(key))
                    Next
                    Using viewer As New ReportViewerForm(report.Description, document)
                        viewer.ShowDialog()
                    End Using
                    Exit Sub
                End If
            End If

            Using grid As New ReportGridForm(If(String.IsNullOrEmpty(report.Description), report.Name, report.Description), data)
                grid.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' Loads a report layout file and gives it its data: the saved report named as the file runs with
        ''' Parameters on ConnectionString (the system database when empty); each parameter is also set on the layout.
        ''' </summary>
        Public Shared Function LoadRPT(ByVal RPTFileName As String, ByVal Parameters As Hashtable, Optional ByVal ConnectionString As String = Nothing) As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim document As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            document.Load(RPTFileName)
            Dim reportBal As New CLS_ReportBAL With {.ConnectionString = ConnectionString}
            Dim report = reportBal.GetReport(IO.Path.GetFileNameWithoutExtension(RPTFileName))
            If report IsNot Nothing Then document.SetDataSource(reportBal.ExecuteReport(report.Id, Parameters))
            If Parameters IsNot Nothing Then
                For Each key In Parameters.Keys
                    document.SetParameterValue(CStr(key), Parameters(key))
                Next
            End If
            If Not String.IsNullOrEmpty(ConnectionString) Then
                Dim builder As New SqlClient.SqlConnectionStringBuilder(ConnectionString)
                document.SetDatabaseLogon(builder.UserID, builder.Password, builder.DataSource, builder.InitialCatalog)
            End If
            Return document
        End Function

    End Class

    ''' <summary>Shows a loaded report in the report viewer.</summary>
    Friend Class ReportViewerForm
        Inherits DevExpress.XtraEditors.XtraForm

        Public Sub New(ByVal Title As String, ByVal Document As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            Me.Text = Title
            Me.Size = New Size(900, 650)
            Me.StartPosition = FormStartPosition.CenterScreen
            Dim viewer As New CrystalDecisions.Windows.Forms.CrystalReportViewer With {.Dock = DockStyle.Fill, .ReportSource = Document}
            Me.Controls.Add(viewer)
        End Sub
    End Class

    ''' <summary>Shows a report's rows in a read-only grid, with export to Excel.</summary>
    Friend Class ReportGridForm
        Inherits DevExpress.XtraEditors.XtraForm

        Private ReadOnly Grid As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill}
        Private ReadOnly View As New DevExpress.XtraGrid.Views.Grid.GridView()
        Private WithEvents ExcelButton As New Button With {.Text = "Excel", .Dock = DockStyle.Bottom}

        Public Sub New(ByVal Title As String, ByVal Data As DataTable)
            Me.Text = Title
            Me.Size = New Size(900, 600)
            Me.StartPosition = FormStartPosition.CenterScreen
            Grid.MainView = View
            Grid.ViewCollection.Add(View)
            View.OptionsBehavior.Editable = False
            Grid.DataSource = Data
            Me.Controls.Add(Grid)
            Me.Controls.Add(ExcelButton)
        End Sub

        Private Sub ExcelButton_Click(sender As Object, e As EventArgs) Handles ExcelButton.Click
            Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Grid)
        End Sub
    End Class
End Namespace
