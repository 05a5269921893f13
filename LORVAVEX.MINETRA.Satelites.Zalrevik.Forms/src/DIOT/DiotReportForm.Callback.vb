' Marks and unmarks invoice rows in the background, reports the progress as callback events, and
' lets a pivot cell be opened as a related grid. rowSelection picks IDs from the first table of
' ds. For each ID it fires a SHOWSPLASH progress step and an UPDATEISVALID step.
' CallBack_GralCallBack dispatches every step by its StepCustom text and updates the splash,
' cursor, grids and the Aplica column. LOAD sets bEnableEvents, and ERROR, FINISHED and
' FINISHEDAPPLY each clear it, hide the splash and restore the cursor. Double-clicking a pivot
' cell copies the records behind it into a new dataset, relates them to a copy of the second table
' and shows them in the invoice grid.
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls
Imports DevExpress.XtraPivotGrid
Imports LORVAVEX.MINETRA.WinForms
Imports DevExpress.XtraEditors
Imports System.Data
Imports System.ComponentModel

Namespace DIOT
Partial Public Class DiotReportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Chooses rows by action code and flips their Aplica value. 0 marks every unmarked row and 1
    ''' unmarks every marked row. 2 marks unmarked rows with HasError and 3 unmarks marked rows with
    ''' HasError. Any other code leaves qry as Nothing, so only a bare FINISHEDAPPLY is fired.
    ''' </summary>
    Private Sub rowSelection(ByVal action As Integer)
        Try
            ' An empty or missing first table returns at once without firing any event, not even
            ' FINISHEDAPPLY.
            If ds.Tables(0) Is Nothing OrElse ds.Tables(0).Rows.Count <= 0 Then Return
            Dim isValid As Boolean
            Dim qry As EnumerableRowCollection(Of Object)
            qry = Nothing
            Select Case action
                Case 0
                    isValid = True
                    qry =
                        From row In ds.Tables(0)
                        Where row("Aplica") = False
                        Select row("ID")

                Case 1
                    isValid = False
                    qry =
                        From row In ds.Tables(0)
                        Where row("Aplica") = True
                        Select row("ID")

                Case 2
                    isValid = True
                    qry =
                        From row In ds.Tables(0)
                        Where row("Aplica") = False And row("HasError") = True
                        Select row("ID")

                Case 3
                    isValid = False
                    qry =
                        From row In ds.Tables(0)
                        Where row("Aplica") = True And row("HasError") = True
                        Select row("ID")
            End Select

            ' The count taken here feeds the progress text. With three matching IDs the details
            ' read "Aplicando cambios 1 de 3", then "2 de 3", then "3 de 3".
            If qry IsNot Nothing AndAlso qry.ToArray.Length > 0 Then
                Dim cont As Integer = 1
                Dim Final As Integer = qry.ToArray.Length
                For Each key In qry
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = String.Format("Aplicando cambios {0} de {1}", cont, Final)})
                    ' The row's ID is passed as IntValue, and the UPDATEISVALID handler uses it as
                    ' the row position in ds.Tables(0).
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEISVALID", .IntValue = CInt(key), .BoolValue = isValid})
                    Threading.Thread.Sleep(1)
                    cont += 1
                Next
                ' Only this path carries a message, so the completion box appears just when at
                ' least one row matched.
                Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHEDAPPLY", .MssgGral = "Proceso Finalizado correctamente"})
            Else
                Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHEDAPPLY"})
            End If
        Catch ex As Exception
            ' Failures go out through the callback instead of being thrown, so the handler shows
            ' them and resets the splash and cursor.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("rowSelection: {0}", ex.Message)})
        End Try
    End Sub

    ''' <summary>
    ''' Handles each step raised by the background work. StepCustom picks the branch and the other
    ''' fields of e.Response carry its payload. Unknown step names do nothing, and any exception is
    ''' shown in a message box instead of propagating.
    ''' </summary>
    Private Sub CallBack_GralCallBack(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "LOAD"
                    Cursor = Cursors.WaitCursor
                    bEnableEvents = True

                Case "SHOWSPLASH"
                    ' The splash is shown only on the first progress step; later steps just
                    ' refresh its caption and detail.
                    If Not Splash.Visible Then Splash.Show()
                    Splash.SetCaption(e.Response.MssgGral)
                    Splash.SetDescription(e.Response.MssgDet)

                Case "ERROR"
                    If Splash.Visible Then Splash.Hide()
                    Cursor = Cursors.Default
                    bEnableEvents = False
                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' IntValue is a grid row handle here, and group rows are skipped so that only data
                ' rows get an Aplica value.
                Case "UNCHECK"
                    If FacturasGridView.IsGroupRow(e.Response.IntValue) Then Return
                    FacturasGridView.SetRowCellValue(e.Response.IntValue, "Aplica", e.Response.BoolValue)
                    FacturasGridView.UnselectRow(e.Response.IntValue)

                ' The pivot is bound to the dataset's first table, while the detail grid gets the
                ' table carried in the event.
                Case "UPDATE"
                    FacturasPivotGridControl.DataSource = ds.Tables(0)
                    FacturasPivotGridControl.CollapseAll()

                    FacturasGridControl.DataSource = e.Response.TableValue
                    FacturasGridView.BestFitColumns()

                    GenerateDIOTButtonItem.Enabled = True
                    FacturasGridView.PreviewFieldName = "Mensaje"
                    FacturasGridView.Columns("HasError").Visible = False
                    ' Groups by MetodoDePago first and then by Pagado, so the second grouping
                    ' nests inside the first.
                    FacturasGridView.Columns("MetodoDePago").Group()
                    FacturasGridView.Columns("Pagado").Group()
                    FacturasGridView.ExpandAllGroups()

                    FacturasGridView.Columns("TotalDeNotas").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    FacturasGridView.Columns("TotalDeNotas").SummaryItem.DisplayFormat = "{0:C}"

                    FacturasGridView.Columns("TotalDePagos").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    FacturasGridView.Columns("TotalDePagos").SummaryItem.DisplayFormat = "{0:C}"

                    ' Every Double column gets currency format and a summed footer. This also
                    ' reapplies the sums set above when TotalDeNotas or TotalDePagos are Double.
                    For Each column As DevExpress.XtraGrid.Columns.GridColumn In FacturasGridView.Columns
                        If column.ColumnType = GetType(Double) Then
                            column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                            column.DisplayFormat.FormatString = "C2"
                            column.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                            column.SummaryItem.DisplayFormat = "{0:C}"
                        End If
                    Next

                Case "UPDATECOMERCIO"
                    ComercioExteriorGridControl.DataSource = e.Response.TableValue
                    ComercioExteriorGridView.BestFitColumns()
                    IVAGridView.BestFitColumns()

                Case "UPDATEDIOT"
                    DIOTGridControl.DataSource = e.Response.TableValue
                    DIOTGridView.BestFitColumns()
                    EnabledButtons() : FormatTable()

                ' Writes to the dataset table directly, not through the grid. FINISHEDAPPLY
                ' refreshes the pivot once after all rows are written.
                Case "UPDATEISVALID"
                    ds.Tables(0).Rows(e.Response.IntValue).Item("Aplica") = e.Response.BoolValue

                Case "FINISHED"
                    If Splash.Visible Then Splash.Hide()
                    Cursor = Cursors.Default
                    bEnableEvents = False

                    ' An empty MssgGral ends the work without a message box.
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then MessageBox.Show(e.Response.MssgGral, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Case "FINISHEDAPPLY"
                    If Splash.Visible Then Splash.Hide()
                    Cursor = Cursors.Default
                    bEnableEvents = False

                    ' The pivot reads ds.Tables(0), so it is refreshed here to pick up the Aplica
                    ' values written by UPDATEISVALID.
                    FacturasPivotGridControl.RefreshData()

                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then MessageBox.Show(e.Response.MssgGral, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)


            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an 800 by 400 window at position 100,100 holding a grid bound to the drill-down
    ''' records. Its title carries their count, for example "Underlying Data - 12 Records".
    ''' </summary>
    Private Function CreateDrillDownForm(ByVal dataSource As PivotDrillDownDataSource) As XtraForm
        Dim form As New XtraForm()

        Dim grid As New DevExpress.XtraGrid.GridControl()
        grid.Parent = form
        grid.Dock = DockStyle.Fill
        grid.DataSource = dataSource

        form.Bounds = New Rectangle(100, 100, 800, 400)

        Dim view As New DevExpress.XtraGrid.Views.Grid.GridView()
        grid.MainView = view

        form.Text = String.Format("Underlying Data - {0} Records", dataSource.RowCount)

        Return form
    End Function

    ''' <summary>
    ''' Replaces the invoice grid's data with the records behind the double-clicked pivot cell,
    ''' related to rows of the dataset's second table.
    ''' </summary>
    Private Sub FacturasPivotGridControl_CellDoubleClick(ByVal sender As Object, ByVal e As PivotCellEventArgs) Handles FacturasPivotGridControl.CellDoubleClick
        Try
            Dim dataSource As PivotDrillDownDataSource = e.CreateDrillDownDataSource()
            Dim dt As New DataTable

            ' Columns come from the drill-down source's property descriptors. If the source does
            ' not expose ITypedList, dt keeps no columns and no rows.
            Dim list As ComponentModel.ITypedList = TryCast(dataSource, ComponentModel.ITypedList)
            If list IsNot Nothing Then
                For Each pd As ComponentModel.PropertyDescriptor In list.GetItemProperties(Nothing)
                    dt.Columns.Add(pd.Name, pd.PropertyType)
                Next
                ' Values are read by column name in the order the columns were added, so each
                ' array lines up with dt's schema.
                For curRowIndex As Int32 = 0 To dataSource.RowCount - 1
                    Dim rowValues As New List(Of Object)
                    For Each column As DataColumn In dt.Columns
                        rowValues.Add(dataSource.GetValue(curRowIndex, column.ColumnName))
                    Next
                    dt.Rows.Add(rowValues.ToArray())
                Next
            End If

            ' All relations of the original dataset are cleared before its second table is copied
            ' into ds1.
            ds.Relations.Clear()
            ds.Tables(1).ChildRelations.Clear()
            ds.Tables(1).ParentRelations.Clear()

            Dim ds1 As New DataSet
            ds1.Tables.Add(dt)
            ' A copy is added because a DataTable can belong to only one DataSet.
            ds1.Tables.Add(ds.Tables(1).Copy)
            ' Both sides of the relation must have these columns. Without UUID in the drill-down
            ' data the relation constructor throws, and the exception is shown in an error
            ' message.
            Dim parentKeychildColumns As DataColumn = ds1.Tables(0).Columns("UUID")
            Dim parentKeyParentColumns As DataColumn = ds1.Tables(1).Columns("UUIDDoctoRel")
            ' Links the drill-down UUID to UUIDDoctoRel in the copy. Passing False creates no
            ' constraints, so duplicate UUIDs and child rows without a parent are accepted.
            Dim relation As DataRelation = New DataRelation("FacturasPagos", parentKeychildColumns, parentKeyParentColumns, False)

            ds1.Relations.Add(relation)
            ' The grid now shows only the drill-down rows, and ds is left with no relations.
            FacturasGridControl.DataSource = ds1.Tables(0)
            FacturasGridView.ExpandAllGroups()

        Catch ex As Exception
            MessageBox.Show(String.Format("FacturasPivotGridControl_CellDoubleClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
