' Handles the form's user events for the DIOT: it reads the chosen month and year, loads either
' payment or DIOT data on a worker thread, saves the DIOT rows as a text batch or Excel file, and
' styles or flags grid rows. Period and the dtDiot, dtFacturasDiot and dsComercioExterior data are
' shared with the rest of the partial class. Saving only goes ahead once a load has filled dtDiot.
' Most handlers catch exceptions and show them in a message box, while the row-style handlers
' swallow them.
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Namespace DIOT
Partial Public Class DiotForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Declared WithEvents so the RowStyle handler below can bind to it with Handles; that handler
    ''' only fires while this field refers to the grid view.
    ''' </summary>
    Private WithEvents FacturasGridView As DevExpress.XtraGrid.Views.Grid.GridView

    Private Sub xGDP100010_Load(sender As Object, e As EventArgs) Handles MyBase.Load 'Evento que genera la carga del formulario
        Try
            ' If LoadControls throws, GetConfig is skipped and the error is shown with this
            ' handler's name.
            LoadControls()
            GetConfig()
        Catch ex As Exception
            MessageBox.Show(String.Format("xGDP100010_Load: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SearchSimpleButton_Click(sender As Object, e As EventArgs) Handles SearchSimpleButton.Click
        Try
            ' The control values are read here on the UI thread and captured by the lambda, so
            ' LoadData on the worker thread never touches the combo boxes. A selected index of 0
            ' becomes month 1, and with no selection the index of -1 gives month 0.
            Dim iYear As Integer = YearsComboBoxEdit.EditValue
            Dim iMonth As Integer = MonthsComboBoxEdit.SelectedIndex + 1
            ' "pagos" makes LoadData read the payments source, while the DIOT button passes "DIOT"
            ' instead.
            Dim sTable As String = "pagos"
            Period = $"{MonthsComboBoxEdit.Text} de {YearsComboBoxEdit.Text}"
            ' Switches to the invoices page and disables the buttons before the background load is
            ' queued.
            OperacionTabPane.SelectedPage = FacturasTabNavigationPage
            DisableButtons()
            Callback.RunMethod(New Threading.Thread(
            Sub()
                LoadData(iYear, iMonth, sTable)
            End Sub))

        Catch ex As Exception
            MessageBox.Show(String.Format("SearchSimpleButton_Click: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GenerateDIOTButtonItem_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles GenerateDIOTButtonItem.ItemClick
        Try
            ' Year and month are read the same way as in the search, but this handler passes
            ' "DIOT" and neither switches tab nor disables buttons.
            Dim iYear As Integer = YearsComboBoxEdit.EditValue
            Dim iMonth As Integer = MonthsComboBoxEdit.SelectedIndex + 1
            Dim sTable As String = "DIOT"
            Period = $"{MonthsComboBoxEdit.Text} de {YearsComboBoxEdit.Text}"
            Callback.RunMethod(New Threading.Thread(
            Sub()
                LoadData(iYear, iMonth, sTable)
            End Sub))

        Catch ex As Exception
            MessageBox.Show(String.Format("SearchSimpleButton_Click: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SaveBatchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBatchBarButtonItem.ItemClick
        Try
            ' Requires a loaded, non-empty dtDiot; otherwise the user is told there are no valid
            ' invoices and no dialog opens.
            If dtDiot IsNot Nothing AndAlso dtDiot.Rows.Count > 0 Then
                Dim sFileName As String = CLS_FileAccess.PerformSaveFileDialog("Guardar archivo", "Documentos de texto (*.txt)|*.txt", ".txt", $"{FileName}.txt")
                ' No save is queued when the dialog yields no file name.
                If Not String.IsNullOrEmpty(sFileName) Then
                    Callback.RunMethod(New Threading.Thread(
                    Sub()
                        ' The batch save writes the text file; the Excel save opens the workbook.
                        SaveBatch(sFileName)
                    End Sub))
                End If
            Else
                MessageBox.Show("No se encontrarón Facturas validas para generar el archivo Batch", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("SaveBatchBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SaveExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveExcelBarButtonItem.ItemClick
        Try
            ' Follows the same guard and dialog steps as the batch save, then runs SaveExcel with
            ' True on a worker thread.
            If dtDiot IsNot Nothing AndAlso dtDiot.Rows.Count > 0 Then
                Dim sFileName As String = CLS_FileAccess.PerformSaveFileDialog("Guardar archivo", "Libro de Excel (*.xls)|*.xls", ".xls", $"{FileName}.xls")
                If Not String.IsNullOrEmpty(sFileName) Then
                    Callback.RunMethod(New Threading.Thread(
                    Sub()
                        SaveExcel(sFileName, True)
                    End Sub))
                End If
            Else
                MessageBox.Show("No se encontrarón Facturas validas para generar el archivo excel", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("SaveExcelBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FacturasGridView_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles FacturasGridView.RowStyle
        Try
            If dtFacturasDiot IsNot Nothing AndAlso dtFacturasDiot.Rows.Count > 0 Then
                ' Negative handles are group or special rows that have no data cells, so they are
                ' skipped.
                If e.RowHandle >= 0 Then
                    ' Invoices whose HasError equals 1 get a salmon background. Any exception
                    ' while reading or comparing the cell is swallowed by the empty Catch, so that
                    ' row keeps its default look.
                    If FacturasGridView.GetRowCellValue(e.RowHandle, "HasError") = 1 Then
                        e.Appearance.BackColor = Color.Salmon
                    End If
                End If
            End If
        Catch

        End Try
    End Sub

    Private Sub ComercioExteriorGridView_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ComercioExteriorGridView.RowStyle
        Try
            If dsComercioExterior IsNot Nothing AndAlso dsComercioExterior.Tables.Count > 0 AndAlso dsComercioExterior.Tables(0).Rows.Count > 0 Then
                If e.RowHandle >= 0 Then
                    ' Imports whose Aplica reads as 0, such as rows excluded with the button
                    ' below, are shown in salmon.
                    If ComercioExteriorGridView.GetRowCellValue(e.RowHandle, "Aplica") = 0 Then
                        e.Appearance.BackColor = Color.Salmon
                    End If
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>Includes or excludes the selected imports of the foreign trade grid from the return (their Aplica).</summary>
    Private Sub IncludeCESimpleButton_Click(sender As Object, e As EventArgs) Handles IncludeCESimpleButton.Click
        ' Passing True marks the selected rows as included.
        SetAplicaComercioExterior(True)
    End Sub

    Private Sub ExcludeCESimpleButton_Click(sender As Object, e As EventArgs) Handles ExcludeCESimpleButton.Click
        SetAplicaComercioExterior(False)
    End Sub

    ''' <summary>
    ''' Writes the value into Aplica on each selected foreign trade row, which the RowStyle handler
    ''' above reads when colouring. Unlike most handlers here, no exception handling wraps these
    ''' writes.
    ''' </summary>
    Private Sub SetAplicaComercioExterior(ByVal value As Boolean)
        For Each handle As Integer In ComercioExteriorGridView.GetSelectedRows()
            ' Negative handles, such as group rows, are skipped because they carry no Aplica cell.
            If handle >= 0 Then ComercioExteriorGridView.SetRowCellValue(handle, "Aplica", value)
        Next
    End Sub

End Class
End Namespace
