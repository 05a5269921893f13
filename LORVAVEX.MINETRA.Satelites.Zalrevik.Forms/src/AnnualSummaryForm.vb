' Shows a yearly summary in a pivot grid that the user can preview, print or export to Excel. On
' load the year editor is set to the current year, and LoadUserPermissions builds a quoted,
' comma-separated list of origins in OrigenLabelControl. Clicking the year editor's button sends
' that year and list to the business layer and binds the result to the grid. Because the list is
' built at load time, searches depend on load having run first. While the grid draws, negative
' amounts are shown in red.
Imports LORVAVEX.PROCNASA.Classes

Public Class AnnualSummaryForm
    Inherits MINETRA.WinForms.eBookGeneralRibbonForm
    'Permission Class

    Private ZalrevikPermissions As CLS_PERMISOS

#Region "Eventos"
    Private Sub ShowBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowBarButtonItem.ItemClick
    End Sub
    Private Sub PrintPreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPreviewBarButtonItem.ItemClick
        ResultpivotGridControl.ShowPrintPreview()
    End Sub
    Private Sub Export3ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Export3ExcelBarButtonItem.ItemClick
        MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Me.ResultpivotGridControl)
    End Sub
    Private Sub AnnualSummaryForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Defaults the query year, so a search without editing uses the current year.
            Año2ButtonEdit.EditValue = Now.Year
            Me.FormNameBarStaticItem.Caption = Me.Name
            LoadUserPermissions()
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub ShowMonthViewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowMonthViewBarButtonItem.ItemClick
        Dim crearPoliza = New Satelites.Zalrevik.Classes.CLS_MenuOption("GAD")
        crearPoliza.PerformOption()
    End Sub
    Private Sub Año2ButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles Año2ButtonEdit.ButtonClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the blocking query runs.
            Application.DoEvents()
            Dim MiBAL As New Satelites.Zalrevik.Core.BusinessLayer.CLS_gMaestraBAL
            ' CInt throws on a non-numeric year; the Catch below reports it and the Finally still
            ' restores the cursor.
            ResultpivotGridControl.DataSource = MiBAL.GetResumenAnual(CInt(Año2ButtonEdit.EditValue), OrigenLabelControl.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub ResultPivotGridControl_CustomDrawCell(sender As Object, e As DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs) Handles ResultpivotGridControl.CustomDrawCell
        If Not e Is Nothing Then
            ' The third argument makes the caption match case-insensitive, so "IVA" or "total"
            ' also qualify.
            If String.Compare(e.DataField.Caption, "Total", True) = 0 OrElse String.Compare(e.DataField.Caption, "Iva", True) = 0 OrElse String.Compare(e.DataField.Caption, "SubTotal", True) = 0 Then
                If Not e.Value Is Nothing Then
                    ' The DBNull check must come first, because Convert.ToDecimal throws on DBNull
                    ' for empty cells.
                    If Not IsDBNull(e.Value) Then
                        If Convert.ToDecimal(e.Value) < 0 Then
                            e.Appearance.ForeColor = Color.Red
                        End If
                    End If
                End If
            End If
        End If

    End Sub
#End Region
#Region "Methods"
    Private Sub LoadUserPermissions()
        Try
            Dim permissionBal = New Satelites.Zalrevik.Core.BusinessLayer.CLS_PermissionBAL()
            ' The result is read by position, and only indexes 2, 3 and 4 are used here.
            ZalrevikPermissions = permissionBal.GetUserPermissionsOverZalrevik()

            If Not ZalrevikPermissions Is Nothing Then
                If ZalrevikPermissions(2) Then
                    ' A comma is added only when text already exists. For example, an empty label
                    ' with permissions 2 and 4 becomes 'Clientes','Recibos de Nómina'.
                    OrigenLabelControl.Text &= If(OrigenLabelControl.Text <> String.Empty, ",'Clientes'", "'Clientes'")
                End If

                If ZalrevikPermissions(3) Then
                    OrigenLabelControl.Text &= If(OrigenLabelControl.Text <> String.Empty, ",'Proveedores'", "'Proveedores'")
                End If

                If ZalrevikPermissions(4) Then
                    OrigenLabelControl.Text &= If(OrigenLabelControl.Text <> String.Empty, ",'Recibos de Nómina'", "'Recibos de Nómina'")
                End If

            End If
        Catch ex As Exception
            ' A failure here leaves the label with whatever was appended before the exception.
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub
#End Region
End Class
