''' <summary>
''' Picks the report (dtReports: column 0 the id, column 1 the name) and the button text (Prompt)
''' that GroupReportForm publishes for a classification. ReportId preselects a report.
''' </summary>
Public Class xGDC210010

    ''' <summary>
    ''' Only the first two columns are used. With fewer than two columns the lookup gets no data
    ''' source and no columns.
    ''' </summary>
    Public Property dtReports As DataTable
    ''' <summary>
    ''' A value of 0 or less leaves the lookup empty.
    ''' </summary>
    Public Property ReportId As Integer

    Private Sub xGDC210010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Name
        If dtReports IsNot Nothing AndAlso dtReports.Columns.Count > 1 Then
            ReportLookUpEdit.Properties.DataSource = dtReports
            ReportLookUpEdit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtReports.Columns(1).ColumnName, "Reporte"))
            ReportLookUpEdit.Properties.DisplayMember = dtReports.Columns(1).ColumnName
            ' The value member is column 0, so EditValue and ReportId hold report ids, not names.
            ReportLookUpEdit.Properties.ValueMember = dtReports.Columns(0).ColumnName
        End If
        ' Set after the members are configured, so the id is matched against column 0.
        If ReportId > 0 Then ReportLookUpEdit.EditValue = ReportId
    End Sub

    Private Sub AcceptBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AcceptBarButtonItem.ItemClick
        ' Both Nothing and DBNull mean no report was chosen.
        If ReportLookUpEdit.EditValue Is Nothing OrElse IsDBNull(ReportLookUpEdit.EditValue) Then
            MessageBox.Show("Seleccione el reporte.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(ButtonNameTextEdit.Text) Then
            MessageBox.Show("Capture el nombre del botón.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' On a modal form, setting DialogResult closes it with OK. This is reached only when both
        ' a report and a button name are given.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub CancelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelBarButtonItem.ItemClick
        DialogResult = DialogResult.Cancel
    End Sub

End Class
