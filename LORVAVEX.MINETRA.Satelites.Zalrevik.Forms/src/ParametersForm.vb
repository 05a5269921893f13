' Shows a parameters table in a grid and lets the user close the form, open a print preview,
' toggle the grid's search panel, or export the grid to Excel or PDF. Callers set the data with
' SetDataSource before the user works with the grid. Both export buttons ask for a target file and
' pass it to one shared routine. That routine adjusts the view's print options, picks the exporter
' from the file extension, then tries to open the result and reports the outcome.
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Export
Imports DevExpress.XtraGrid

Public Class ParametersForm

    ''' <summary>
    ''' The table is bound directly as the grid's data source, so the preview, search and export
    ''' buttons all work on it.
    ''' </summary>
    Public Sub SetDataSource(dt As DataTable)

        ParamGridControl.DataSource = dt

    End Sub

    Private Sub AceptarXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AceptarXMLBarButtonItem.ItemClick

        Me.Close()

    End Sub

    Private Sub VPreviaBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VPreviaBarButtonItem.ItemClick

        ParamGridControl.ShowPrintPreview()

    End Sub

    Private Sub BuscarBarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BuscarBarButtonItem1.ItemClick

        If ParametrosGridView.IsFindPanelVisible Then
            ' ocultar el panel de búsqueda si ya está visible
            ParametrosGridView.OptionsFind.AlwaysVisible = False

        Else
            ' si el panel de búsqueda no está visible
            ' mostrar el panel de búsqueda
            ParametrosGridView.OptionsFind.AlwaysVisible = True

        End If

    End Sub

    Private Sub ExportToExelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportToExelBarButtonItem.ItemClick

        Using theDialog As New SaveFileDialog
            ' The filter offers only .xlsx, but the shared routine also handles .xls and .pdf,
            ' chosen by the extension of the name the user picks.
            theDialog.Filter = "Exel (2010) (.xlsx)|*.xlsx"

            If theDialog.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            Else
                ' Passing True sets the print AutoWidth option, which fits the columns to the page
                ' width in the exported output.
                ExportToExceltoPdf(theDialog.FileName, ParametrosGridView, ParamGridControl, True)
                Exit Sub
            End If

        End Using

    End Sub

    Private Sub ExportToPDFBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportToPDFBarButtonItem.ItemClick

        Using theDialog As New SaveFileDialog
            theDialog.Filter = "PDF (.pdf)|*.pdf"

            If theDialog.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            Else
                ' This is the same routine the Excel button calls; here the .pdf extension selects
                ' the PDF exporter.
                ExportToExceltoPdf(theDialog.FileName, ParametrosGridView, ParamGridControl, True)
                Exit Sub
            End If

        End Using

    End Sub

    Private Sub ExportToExceltoPdf(FileName As String, DataView As GridView, GridC As DevExpress.XtraGrid.GridControl, AutoSize As Boolean)
        Dim theFileInfo As FileInfo = New FileInfo(FileName)
        Dim extension As String = theFileInfo.Extension

        ' These settings change the live view and are not restored, so later print previews also
        ' hide the footer and expand all groups and details.
        DataView.OptionsPrint.PrintFooter = False
        DataView.OptionsPrint.UsePrintStyles = False
        DataView.OptionsPrint.AutoWidth = AutoSize
        DataView.OptionsPrint.ExpandAllDetails = True
        DataView.OptionsPrint.ExpandAllGroups = True
        DataView.OptionsBehavior.AutoPopulateColumns = True
        DataView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        ' Best-fit runs before the export so column widths in the file match their content.
        DataView.BestFitColumns()

        ' These options are built on every call, but only the .xlsx branch uses them.
        Dim theOptions As New XlsxExportOptions(DevExpress.XtraPrinting.TextExportMode.Text)
        theOptions.ExportMode = XlsxExportMode.SingleFile

        ' The extension match ignores case, so only ".xls", ".xlsx" and ".pdf" export; any other
        ' extension writes nothing.
        Select Case extension.ToLowerInvariant()
            Case ".xls"
                GridC.ExportToXls(FileName)
            Case ".xlsx"
                GridC.ExportToXlsx(FileName, theOptions)
            Case ".pdf"
                GridC.ExportToPdf(FileName)

        End Select

        ' An unmatched extension writes nothing and lands in the Else branch, unless a file
        ' already exists at that path.
        If File.Exists(FileName) Then
            Try
                ' Any failure to open the file is caught, so the completion message below still
                ' appears.
                System.Diagnostics.Process.Start(FileName)
            Catch ex As Exception
                MessageBox.Show("El archivo no se pudo abrir." + Environment.NewLine + Environment.NewLine + "Path: " + FileName, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            ' This message appears only when the exported file exists.
            MessageBox.Show("Exportación Terminada", "Exportación", MessageBoxButtons.OK)
        Else
            MessageBox.Show("El archivo no se pudo guardar." + Environment.NewLine + Environment.NewLine + "Path: " + FileName, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

End Class
