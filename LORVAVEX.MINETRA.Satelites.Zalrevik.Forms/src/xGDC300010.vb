Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' Report of the vouchers of one month: those imported by Zalrevik (book gMaestra) or those
''' downloaded by AuditaNET (book gMaestraSAT), as CurrentSatellite says. Set it before showing.
''' </summary>
Public Class xGDC300010

    ''' <summary>
    ''' The value picks the book searched. Its name is also appended to the caption, for example "…
    ''' - AuditaNET".
    ''' </summary>
    Public Enum SatelliteType
        Zalrevik = 0
        AuditaNET = 1
    End Enum

    Public Property CurrentSatellite As SatelliteType = SatelliteType.Zalrevik

    Private Sub xGDC300010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            ' The enum's name is shown, not its number.
            Text = String.Format("{0} - {1}", Text, CurrentSatellite)
            AnioSpinEdit.EditValue = Now.Year
            ' The month combo's items must be in calendar order from January. March, month 3,
            ' selects index 2.
            MonthComboBoxEdit.SelectedIndex = Now.Month - 1
        Catch ex As Exception
            MessageBox.Show(String.Format("xGDC300010_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        Cursor = Cursors.WaitCursor
        Try
            Dim BookName As String = If(CurrentSatellite = SatelliteType.AuditaNET, "gMaestraSAT", "gMaestra")
            ' Every row of the book with NUM_DOC greater than 0 is read. The month is picked out
            ' only afterwards, so the cost grows with the whole book.
            Dim Table As DataTable = (New CLS_BookDataset(BookName, "NUM_DOC > 0")).HeaderTable
            ' The period is filtered on the rows read, by the Anio and Mes columns of the book.
            Dim View As New DataView(Table)
            ' Anio is compared as a number. Mes is compared as text with the selected combo item,
            ' so the book's Mes values must match the item text exactly.
            View.RowFilter = String.Format("Anio = {0} AND Mes = '{1}'", CInt(AnioSpinEdit.Value), CStr(MonthComboBoxEdit.SelectedItem))
            ' ToTable copies the filtered rows, so the grid does not depend on the view.
            ComprobantesGridControl.DataSource = View.ToTable()
            ComprobantesGridView.BestFitColumns()
            If View.Count = 0 Then MessageBox.Show("No se encontraron comprobantes en el año y mes seleccionado.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The cursor is restored even when the search fails.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ExportBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportBarButtonItem.ItemClick
        Using Dialog As New SaveFileDialog
            Dialog.Filter = "Excel (*.xlsx)|*.xlsx"
            If Dialog.ShowDialog(Me) = DialogResult.OK Then
                ' Exports whatever the grid currently shows, even when it is empty.
                ComprobantesGridControl.ExportToXlsx(Dialog.FileName)
                MessageBox.Show("Exportación terminada.", "Exportación", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
