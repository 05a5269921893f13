' Bulk-toggles the "Aplica" flag on the first table of the form's dataset and updates the user
' interface from progress messages. rowSelection chooses row IDs by action code and fires a chain
' of Callback events: SHOWSPLASH and UPDATEISVALID for each row, then FINISHED, or ERROR on
' failure. CallBack_GralCallBack switches on the same StepCustom strings to drive the splash,
' cursor, bEnableEvents flag and grids, and writes the flags back into ds.Tables(0). Two further
' handlers open the pivot drill-down and third-party accounts dialogs modally.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports DevExpress.Utils
Imports System.Threading
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls
Imports eFacturasCore

Namespace DIOT
Partial Public Class DiotForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Declares"

#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Action 0 checks every unchecked row and 1 unchecks every checked row. Action 2 checks only
    ''' unchecked rows with HasError, and 3 unchecks only checked rows with HasError. Any other
    ''' value leaves results as Nothing, so only a bare FINISHED is fired. If the table has no rows,
    ''' no event is fired at all.
    ''' </summary>
    Private Sub rowSelection(ByVal action As Integer)
        Try
            If ds.Tables(0) IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim selectValue As Boolean
                Dim results As IEnumerable(Of Object) = Nothing
                Select Case action
                    Case 0
                        selectValue = True
                        results = (From row In ds.Tables(0)
                                   Where row("Aplica") = False
                                   Select row("ID"))
                    Case 1
                        selectValue = False
                        results = (From row In ds.Tables(0)
                                   Where row("Aplica") = True
                                   Select row("ID"))
                    Case 2
                        selectValue = True
                        results = (From row In ds.Tables(0)
                                   Where row("Aplica") = False And row("HasError") = True
                                   Select row("ID"))
                    Case 3
                        selectValue = False
                        results = (From row In ds.Tables(0)
                                   Where row("Aplica") = True And row("HasError") = True
                                   Select row("ID"))
                End Select

                ' ToArray runs the query to count matches, and total is fixed before the loop
                ' starts.
                If results IsNot Nothing AndAlso results.ToArray.Length > 0 Then
                    Dim index As Integer = 1
                    Dim total As Integer = results.ToArray.Length
                    For Each r As Object In results
                        ' Splash text counts from 1, so with three matches it reads "Aplicando
                        ' cambios 1 de 3" through "3 de 3".
                        Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH",
                                                                                .MssgGral = "Por favor, espere un momento...",
                                                                                .MssgDet = String.Format("Aplicando cambios {0} de {1}", index, total)})

                        ' The handler uses IntValue as a row position in ds.Tables(0), so this
                        ' relies on each row's ID equalling its index.
                        Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEISVALID",
                                                                                .IntValue = CInt(r),
                                                                                .BoolValue = selectValue})

                        ' Adds a 50 ms pause per row, so 200 rows take at least 10 seconds.
                        Thread.Sleep(50)
                        index += 1
                    Next


                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED",
                                                                            .MssgGral = "Proceso Finalizado correctamente"})
                Else
                    ' Without MssgGral the handler hides the splash and resets state without
                    ' showing a message box.
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
                End If
            End If
        Catch Ex As Exception
            ' The method name is prefixed to the exception text so the error dialog shows where it
            ' came from.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR",
                                                                    .MssgError = String.Format("rowSelection: {0}", Ex.Message)})
        End Try
    End Sub

    ''' <summary>
    ''' Step names not listed here are ignored. LOAD sets the wait cursor and bEnableEvents, and
    ''' only ERROR and FINISHED restore them.
    ''' </summary>
    Private Sub CallBack_GralCallBack(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "LOAD"
                    Cursor = Cursors.WaitCursor
                    bEnableEvents = True
                Case "SHOWSPLASH"
                    ' Shown only when hidden, so the repeated per-row SHOWSPLASH steps just
                    ' refresh the caption and description.
                    If Not Splash.Visible Then
                        Splash.Show()
                    End If

                    Splash.SetCaption(e.Response.MssgGral)
                    Splash.SetDescription(e.Response.MssgDet)
                Case "ERROR"
                    If Splash.Visible Then
                        Splash.Hide()
                    End If

                    Cursor = Cursors.Default
                    bEnableEvents = False
                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case "UNCHECK"
                    ' Here IntValue is a grid row handle, so group rows are skipped because they
                    ' have no Aplica cell.
                    If Not FacturasGridView.IsGroupRow(e.Response.IntValue) Then
                        FacturasGridView.SetRowCellValue(e.Response.IntValue, "Aplica", e.Response.BoolValue)
                        FacturasGridView.UnselectRow(e.Response.IntValue)
                    End If
                Case "UPDATE"
                    ' The new table must contain HasError, MetodoDePago, Pagado, TotalDeNotas and
                    ' TotalDePagos, because the formatting below looks these columns up by name.
                    FacturasGridControl.DataSource = e.Response.TableValue
                    FacturasGridView.BestFitColumns()
                    GenerateDIOTButtonItem.Enabled = True

                    'Formateo
                    FacturasGridView.PreviewFieldName = "Mensaje"
                    FacturasGridView.Columns("HasError").Visible = False

                    'Agrupadores
                    FacturasGridView.Columns("MetodoDePago").Group()
                    FacturasGridView.Columns("Pagado").Group()
                    FacturasGridView.ExpandAllGroups()

                    'Sumatorios
                    FacturasGridView.Columns("TotalDeNotas").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    FacturasGridView.Columns("TotalDeNotas").SummaryItem.DisplayFormat = "{0:C}"
                    FacturasGridView.Columns("TotalDePagos").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    FacturasGridView.Columns("TotalDePagos").SummaryItem.DisplayFormat = "{0:C}"
                    ' Gives every Double column a currency sum, which repeats the two explicit
                    ' settings above when those columns are Double.
                    For Each c As GridColumn In FacturasGridView.Columns
                        If c.ColumnType = GetType(Double) Then
                            c.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                            c.SummaryItem.DisplayFormat = "{0:C}"
                        End If
                    Next
                Case "UPDATECOMERCIO"
                    ComercioExteriorGridControl.DataSource = e.Response.TableValue
                    ComercioExteriorGridView.BestFitColumns()
                    IVAGridView.BestFitColumns()
                Case "UPDATEDIOT"
                    DIOTGridControl.DataSource = e.Response.TableValue
                    DIOTGridView.BestFitColumns()
                    EnabledButtons()
                    FormatTable()
                Case "UPDATEISVALID"
                    ' Writes straight to the DataTable by position, and the bound grid shows the
                    ' change through its data source.
                    ds.Tables(0).Rows(e.Response.IntValue)("Aplica") = e.Response.BoolValue
                Case "FINISHED"

                    If Splash.Visible Then
                        Splash.Hide()
                    End If

                    Cursor = Cursors.Default
                    bEnableEvents = False

                    ' An empty or missing message ends the run with no dialog.
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then
                        MessageBox.Show(e.Response.MssgGral, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        Catch Ex As Exception
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", Ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an 800×400 window whose grid lists the records behind one pivot cell. For example, 12
    ''' records give the title "Underlying Data - 12 Records".
    ''' </summary>
    Private Function CreateDrillDownForm(ByVal dataSource As PivotDrillDownDataSource) As XtraForm
        Dim form As New XtraForm()
        Dim grid As New GridControl() With {.Parent = form, .Dock = DockStyle.Fill, .DataSource = dataSource}
        form.Bounds = New Rectangle(100, 100, 800, 400)
        Dim view As New GridView()
        grid.MainView = view
        form.Text = String.Format("Underlying Data - {0} Records", dataSource.RowCount)
        Return form
    End Function

    Private Sub FacturasPivotGridControl_CellDoubleClick(sender As Object, e As PivotCellEventArgs)
        Try
            ' This local ds hides the form's dataset field within this handler.
            Dim ds As PivotDrillDownDataSource = e.CreateDrillDownDataSource()
            Dim mForm As XtraForm = CreateDrillDownForm(ds)
            ' Modal, so the form is disposed only after the user closes it. Exceptions are written
            ' to the console only.
            mForm.ShowDialog()
            mForm.Dispose()
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    Private Sub CuentasBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CuentasBarButtonItem.ItemClick

        ' Opened modally and disposed once closed.
        Dim mForm As New DiotThirdPartyAccountsForm
        mForm.ShowDialog()
        mForm.Dispose()
    End Sub

#End Region

End Class
End Namespace
