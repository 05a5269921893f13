' Implements the grid side of the import form. Ribbon commands act on the records checked in
' TempGridCheckMarksSelection: moving them to another year, and saving their XML, cancellation
' acknowledgments or PDFs to a chosen folder. There are also grid view toggles and the rebuild
' that runs when the focused grouping changes. The heavier command handlers share bEnableEvents as
' a reentrancy guard and restore it and the cursor in Finally.
' CtrL_GeneralAgrupaciones1_FocuserRowChanged filters m_gMaestraList by the selected grouping ids,
' normalizes amount signs, picks the visible columns, binds the list and adds an unbound decimal
' column for each tax column of dtImpuestos. CustomUnboundColumnData fills those columns from
' dtFacturasImpuestos, while RowStyle and CustomColumnDisplayText shade cancelled rows and format
' Total, Subtotal and Iva.
Imports System.Globalization

Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList

Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.Common.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.CoreData
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports System.Xml
Imports System.IO
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports IMPORTCORE
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Data
Imports ImportCore.BusinessLayer

Partial Public Class CfdiImportForm
    Inherits eBookGeneralRibbonForm

    ' Payroll records whose Total has already been converted with the exchange rate.
    Private ReadOnly m_NominaConvertidas As New System.Runtime.CompilerServices.ConditionalWeakTable(Of CLS_gMaestraInfo, Object)

    ''' <summary>
    ''' Asks for confirmation, then hands the checked records to ChangeYearForm.
    ''' </summary>
    Private Sub CambiarañoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CambiarañoBarButtonItem.ItemClick
        ' Returns at once while another guarded handler is running; the flag is cleared here and
        ' set back in Finally, so an exception cannot leave the guarded commands disabled.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("Confirma que desea mover los registros seleccionados a otro ejercicio?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Dim selectedList As List(Of CLS_gMaestraInfo) = New List(Of CLS_gMaestraInfo)
                    ' Copies the checked rows into a list in selection order; GetSelectedRow is
                    ' indexed from 0 to SelectedCount - 1.
                    For x = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        selectedList.Add(TempGridCheckMarksSelection.GetSelectedRow(x))
                    Next
                    If selectedList.Count > 0 Then
                        Using tmpForm As New ChangeYearForm
                            tmpForm.gMaestraList = selectedList
                            ' The dialog result is not inspected, so the checks are cleared once
                            ' the dialog closes whether or not anything was moved.
                            tmpForm.ShowDialog()
                        End Using
                        TempGridCheckMarksSelection.ClearSelection()
                    End If
                End If
            Else
                ' Reached when no row is checked, or when the selection object has not been
                ' created.
                MessageBox.Show("Debe seleccionar un Xml para hacer el cambio.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Shows the message and stack trace instead of rethrowing, so a failure ends the
            ' operation but keeps the form open.
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub ReportsBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReportsBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Try
            Cursor = Cursors.WaitCursor
            Dim AgrupacionesBAL As New CLS_AgrupacionesBAL
            ' Runs only when exactly one grouping is selected; with none or several the button
            ' does nothing.
            If CtrL_GeneralAgrupaciones1.AgrupacionIdList IsNot Nothing AndAlso CtrL_GeneralAgrupaciones1.AgrupacionIdList.Count = 1 Then
                ' Reads the grouping by id to pass its Id and Nombre to the report form.
                Dim tmpAgrupacion As CLS_AgrupacionesInfo = AgrupacionesBAL.GetEntityObjects(CtrL_GeneralAgrupaciones1.AgrupacionIdList.Item(0))
                Dim xForm As New GroupReportForm
                xForm.AgrupacionId = tmpAgrupacion.Id
                xForm.GroupName = tmpAgrupacion.Nombre
                xForm.ShowConfigurationButtons = False
                xForm.Anio = AnioSpinEdit.EditValue
                ' SelectedIndex is zero based, so the first month entry (index 0) is sent as Mes 1
                ' and the twelfth (index 11) as 12.
                xForm.Mes = MonthComboBoxEdit.SelectedIndex + 1
                ' Using disposes the report form after the modal dialog closes; then the checks
                ' are cleared and LoadActualDate runs.
                Using tmpForm = xForm
                    tmpForm.ShowDialog(Me)
                    TempGridCheckMarksSelection.ClearSelection()
                    LoadActualDate()
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Clears the status text on every exit path, errors included.
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    Private Sub FiltrarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FiltrarBarButtonItem.ItemClick
        ' Each click flips the auto filter row between shown and hidden.
        ImportGrid1View.OptionsView.ShowAutoFilterRow = Not ImportGrid1View.OptionsView.ShowAutoFilterRow
    End Sub

    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        ' Acts as a toggle: a visible find panel is hidden, otherwise it is shown.
        If ImportGrid1View.IsFindPanelVisible = True Then
            ImportGrid1View.HideFindPanel()
            Exit Sub
        End If
        ImportGrid1View.ShowFindPanel()
    End Sub

    Private Sub ExportExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportExcelBarButtonItem.ItemClick
        ' Exports the grid control as a whole, independent of which rows are checked.
        CLS_Excel.ExportAndOpenExcelFile(ImportGrid2Control1)
    End Sub

    Private Sub PrintPreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPreviewBarButtonItem.ItemClick
        ' Previews the view as currently laid out, with its visible columns and groups.
        ImportGrid1View.ShowPrintPreview()
    End Sub




    Private Sub DownloadXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadXMLBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            ' A fresh business object is created per click and used to fetch each record's XML by
            ' ID.
            m_gMaestraBAL = New CLS_gMaestraBAL()

            ' Proceeds only with a partial selection: nothing happens when no row is checked or
            ' when IsSelectedAll is True.
            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 AndAlso TempGridCheckMarksSelection.IsSelectedAll = False Then
                Dim dlgResult As DialogResult = FolderBrowserDialog1.ShowDialog()

                ' A cancelled dialog or an empty path ends the command without a message.
                If dlgResult = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then

                    For xRecord = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ZalrevikInfo As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(xRecord), CLS_gMaestraInfo)
                        If ZalrevikInfo IsNot Nothing Then
                            ' The XML text is fetched into the record itself before parsing;
                            ' LoadXml throws on empty or malformed text, which jumps to Catch and
                            ' stops the loop, leaving files already saved in place.
                            ZalrevikInfo.XML = m_gMaestraBAL.GetXML(ZalrevikInfo.ID)

                            Dim xDocument As New XmlDocument
                            xDocument.LoadXml(ZalrevikInfo.XML.Trim())

                            ' Files are named by uuid, so an existing file with that name is
                            ' overwritten, and two checked records with the same uuid leave only
                            ' the later one.
                            Dim fileName As String = String.Format("{0}.xml", ZalrevikInfo.uuid)
                            xDocument.Save(IO.Path.Combine(FolderBrowserDialog1.SelectedPath, fileName))

                            ' Each saved file is logged once, identified by Serie plus Folio
                            ' rather than by the uuid used for the file name.
                            CLS_BitacoraBAL.PushBitacora("Descargas de XML", $"{ZalrevikInfo.Serie}{ZalrevikInfo.Folio}.xml", "", 0, "Descarga OK", ZalrevikInfo.Origen, "")

                        End If
                    Next
                    ' Shown after the loop whatever number of files was written.
                    MessageBox.Show("Archivos descargados")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saves the cancellation acknowledgment of each checked cancelled record as its own XML file.
    ''' </summary>
    Private Sub DownloadAcuseCanceladoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DescargarAcuseCanceladoBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            m_gMaestraBAL = New CLS_gMaestraBAL()

            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 AndAlso TempGridCheckMarksSelection.IsSelectedAll = False Then
                If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then

                    For xRecord = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ZalrevikInfo As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(xRecord), CLS_gMaestraInfo)
                        If ZalrevikInfo IsNot Nothing Then
                            ' Records that are not cancelled are reported one by one and skipped;
                            ' the loop goes on with the rest.
                            If ZalrevikInfo.Cancelado Then
                                ' DBNull and empty text both count as a missing acknowledgment and
                                ' produce a message instead of a file.
                                If (If(IsDBNull(ZalrevikInfo.AcuseCancelado), "", ZalrevikInfo.AcuseCancelado) <> "") Then
                                    Dim xDocument As New XmlDocument
                                    xDocument.LoadXml(ZalrevikInfo.AcuseCancelado.Trim())

                                    ' The AC_ prefix keeps acknowledgment files apart from the
                                    ' uuid.xml files of the XML download when both go to the same
                                    ' folder.
                                    Dim fileName As String = $"AC_{ZalrevikInfo.uuid}.xml"
                                    xDocument.Save(IO.Path.Combine(FolderBrowserDialog1.SelectedPath, fileName))

                                    CLS_BitacoraBAL.PushBitacora("Descargas de XML", $"{ZalrevikInfo.Serie}{ZalrevikInfo.Folio}.xml", "", 0, "Descarga OK", ZalrevikInfo.Origen, "")
                                Else
                                    MessageBox.Show("El comprobante no tiene Acuse de Cancelación.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                MessageBox.Show("El comprobante " + ZalrevikInfo.uuid + " no esta cancelado por lo que no se pudo descargar el acuse", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Next
                    ' Shown even when every record was skipped with a warning.
                    MessageBox.Show("Archivos descargados")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub DownloadPDFBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadPDFBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor

        Try
            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 AndAlso TempGridCheckMarksSelection.IsSelectedAll = False Then
                If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                    Dim count As Integer = 0

                    For xRecord = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ZalrevikInfo As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(xRecord), CLS_gMaestraInfo)
                        If ZalrevikInfo IsNot Nothing Then

                            ' An IdPDF of 0 or less means no attachment; such rows are skipped
                            ' silently and not counted.
                            If ZalrevikInfo.IdPDF > 0 Then
                                Dim FileAttachInfo = New CLS_FileAttachInfo
                                ' The lookup result replaces the new object and may be Nothing or
                                ' have Id 0, which the next check handles.
                                FileAttachInfo = (New CLS_FileAttach).GetFileAttach(ZalrevikInfo.IdPDF, True)

                                If (FileAttachInfo IsNot Nothing) AndAlso (FileAttachInfo.Id > 0) Then
                                    ' Written under the attachment's stored FileName, so two
                                    ' attachments with the same name overwrite each other in the
                                    ' folder.
                                    PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(IO.Path.Combine(FolderBrowserDialog1.SelectedPath, FileAttachInfo.FileName), FileAttachInfo.FileData)

                                    CLS_BitacoraBAL.PushBitacora("Descargas de PDF", $"{ZalrevikInfo.Serie}{ZalrevikInfo.Folio}.xml", "", 0, "Descarga OK", ZalrevikInfo.Origen, "")

                                    ' count includes only PDFs actually written and chooses
                                    ' between the two closing messages.
                                    count += 1
                                End If
                            End If

                        End If
                    Next
                    If count > 0 Then
                        MessageBox.Show($"Se descargaron {count} pdf")
                    Else
                        MessageBox.Show("No se encontraron pdf relacionados a los archivos seleccionados.")
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CtrL_GeneralAgrupaciones1_FocuserRowChanged(sender As Object, e As EventArgs) Handles CtrL_GeneralAgrupaciones1.FocuserRowChanged
        Try
            ' Unbinds first, so an empty or failed rebuild leaves the grid empty instead of
            ' showing the previous grouping.
            ImportGrid2Control1.DataSource = Nothing
            ' Does nothing more unless records are loaded and at least one grouping id is
            ' selected.
            If m_gMaestraList IsNot Nothing AndAlso m_gMaestraList.Count > 0 Then
                If CtrL_GeneralAgrupaciones1.AgrupacionIdList IsNot Nothing AndAlso CtrL_GeneralAgrupaciones1.AgrupacionIdList.Count > 0 Then
                    Cursor = Cursors.WaitCursor


                    TempGridCheckMarksSelection.ClearSelection()

                    If CtrL_GeneralAgrupaciones1.AgrupacionIdList.Count = 0 Then
                        ExportarEspiritbarButtonItem.Enabled = False
                        TrabajadoresEspiritbarButtonItem.Enabled = False
                    End If

                    ' Collects the records of every selected grouping id; sOrigen and
                    ' tipoComprobante end up holding the last added record's values and drive the
                    ' column layout below.
                    Dim selectedZalrevikList As List(Of CLS_gMaestraInfo) = New List(Of CLS_gMaestraInfo)
                    Dim sOrigen As String = String.Empty
                    Dim tipoComprobante As String = String.Empty

                    For Each xAgrupacionId In CtrL_GeneralAgrupaciones1.AgrupacionIdList
                        Dim tmpList = m_gMaestraList.FindAll(Function(x) x.AgrupacionId = xAgrupacionId)

                        If tmpList IsNot Nothing AndAlso tmpList.Count > 0 Then
                            For Each tmpInfo In tmpList

                                ' A payroll expense record enables the workers button, and any
                                ' other record disables both buttons, so the last record processed
                                ' decides the workers button; this loop only ever disables the
                                ' export button.
                                If tmpInfo.Origen.Trim() = "Recibos de Nómina" And String.Equals(tmpInfo.TipoComprobante, "egreso") Then
                                    TrabajadoresEspiritbarButtonItem.Enabled = True
                                Else
                                    ExportarEspiritbarButtonItem.Enabled = False
                                    TrabajadoresEspiritbarButtonItem.Enabled = False
                                End If

                                ' Client income invoices keep Total unchanged. FindAll returns the
                                ' same objects held in m_gMaestraList, so every sign change below
                                ' persists across grouping changes.
                                If String.Compare(tmpInfo.Origen, "Clientes") = 0 AndAlso tmpInfo.TipoComprobante = "ingreso" Then 'Facturas
                                    tmpInfo.Total = tmpInfo.Total
                                ElseIf String.Compare(tmpInfo.Origen, "Recibos de Nómina") = 0 AndAlso tmpInfo.TipoComprobante = "egreso" Then ' Nominas
                                    ' Payroll Total is multiplied by the exchange rate, or by 1
                                    ' when TipoDeCambio is 0 or less, and then negated: 100 at
                                    ' rate 18.5 becomes -1850, and 100 at rate 0 becomes -100. The
                                    ' step is not repeatable, so the weak table marks each
                                    ' converted object and refocusing a grouping does not convert
                                    ' it again.
                                    If Not m_NominaConvertidas.TryGetValue(tmpInfo, Nothing) Then
                                        tmpInfo.Total = tmpInfo.Total * If(tmpInfo.TipoDeCambio > 0, tmpInfo.TipoDeCambio, 1) * -1
                                        m_NominaConvertidas.Add(tmpInfo, Nothing)
                                    End If
                                Else 'Facturas Proveedores
                                    ' Other records are made negative only if they are not
                                    ' already: 250 becomes -250 and -250 stays -250, so repeating
                                    ' this needs no tracking. Subtotal and Iva follow the same
                                    ' rule.
                                    tmpInfo.Total = IIf(tmpInfo.Total < 0, tmpInfo.Total, tmpInfo.Total * -1)
                                    tmpInfo.Subtotal = IIf(tmpInfo.Subtotal < 0, tmpInfo.Subtotal, tmpInfo.Subtotal * -1)
                                    tmpInfo.Iva = IIf(tmpInfo.Iva < 0, tmpInfo.Iva, tmpInfo.Iva * -1)
                                End If

                                If tmpInfo.Cancelado = True Then
                                    ' Cancelled records are flagged invalid; nothing here sets the
                                    ' flag back to True.
                                    tmpInfo.IsValid = False
                                End If

                                selectedZalrevikList.Add(tmpInfo)
                                sOrigen = tmpInfo.Origen
                                tipoComprobante = tmpInfo.TipoComprobante.Trim.ToUpper
                            Next
                        End If
                    Next


                    'VerifyGridLayout
                    If Not String.IsNullOrEmpty(sOrigen) Then
                        ' The layout follows the last record's origin and type, so a mixed
                        ' selection shows the columns for whichever record came last.
                        VerifyGridLayout(sOrigen)

                        ' Payment receipts show the payment date and amount in place of the total,
                        ' currency, version, payment form and payment method columns.
                        If tipoComprobante = "PAGO" Then
                            FechaPagoGridColumn.Visible = True
                            TotalGridColumn.Visible = False
                            MonedaGridColumn.Visible = False
                            VersionGridColumn.Visible = False
                            FormaDePagoGridColumn.Visible = False
                            MetodoDePagoGridColumn.Visible = False
                            MontoPagoGridColumn.Visible = True
                        Else
                            ' For payroll FechaPago keeps its current visibility; for any other
                            ' origin it is hidden.
                            If Not String.Equals(sOrigen, "Recibos de Nómina".Trim()) Then FechaPagoGridColumn.Visible = False
                            TotalGridColumn.Visible = True
                            MonedaGridColumn.Visible = True
                            VersionGridColumn.Visible = True
                            FormaDePagoGridColumn.Visible = True
                            MetodoDePagoGridColumn.Visible = True
                            MontoPagoGridColumn.Visible = False
                        End If

                    End If

                    ImportGrid2Control1.DataSource = selectedZalrevikList
                    ' Expands every group so rows are visible right after binding.
                    ImportGrid1View.ExpandAllGroups()

                    SetProgramMessage(" Cargando Impuestos...")
                    ' Adds a grid column for each tax column in dtImpuestos that the view does not
                    ' already have.
                    For Each columnaImpuesto As DataColumn In dtImpuestos.Columns

                        ' Counts the columns whose FieldName differs from the tax name; the tax is
                        ' missing only when all of them differ. With 20 columns and none named
                        ' after the tax, 20 = 20 and a column is added; if one matches, 19 <> 20
                        ' and it is skipped, so refocusing adds no duplicates.
                        Dim ColumnaTotal As Integer = ImportGrid1View.Columns.Count
                        Dim ColumnasExistentes As Integer = 0
                        For Each col As DevExpress.XtraGrid.Columns.GridColumn In ImportGrid1View.Columns
                            If columnaImpuesto.ColumnName <> col.FieldName Then
                                ColumnasExistentes = ColumnasExistentes + 1
                            End If
                        Next

                        If ColumnasExistentes = ColumnaTotal Then
                            ' The new unbound decimal column is shown as currency with a Sum
                            ' summary; its values come from
                            ' ImportGrid1View_CustomUnboundColumnData.
                            Dim columnaNueva = ImportGrid1View.Columns.AddField(columnaImpuesto.ColumnName)
                            columnaNueva.Name = columnaImpuesto.ColumnName
                            columnaNueva.Caption = columnaImpuesto.ColumnName
                            columnaNueva.Visible = True
                            columnaNueva.FieldName = columnaImpuesto.ColumnName
                            columnaNueva.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                            columnaNueva.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            columnaNueva.DisplayFormat.FormatString = "c2"
                            columnaNueva.SummaryItem.FieldName = columnaNueva.FieldName
                            columnaNueva.SummaryItem.DisplayFormat = "{0:C}"
                            columnaNueva.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                            AddHandler ImportGrid1View.CustomUnboundColumnData, AddressOf ImportGrid1View_CustomUnboundColumnData

                            ' columnasNuevas is how CustomUnboundColumnData tells the added tax
                            ' columns apart from every other column.
                            columnasNuevas.Add(columnaNueva.FieldName)
                        End If
                    Next

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ImportGrid1View_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs)
        ' Ignores any column that was not added for a tax.
        If columnasNuevas.Contains(e.Column.FieldName) Then
            Dim seleccion As DataRow() = Nothing
            ' Supplies values only when the grid reads them; writes to these columns are not
            ' stored.
            If e.IsGetData Then
                Dim gmaestraInfo As CLS_gMaestraInfo = e.Row
                If Not IsDBNull(gmaestraInfo) Then
                    ' Finds the tax amount row for this record's ID and tax name. Single quotes in
                    ' the name are doubled so the filter expression stays valid, e.g. a name O'X
                    ' is queried as 'O''X'.
                    seleccion = dtFacturasImpuestos.Select("ID= " + CStr(gmaestraInfo.ID) + " AND IMP='" + e.Column.FieldName.Trim().Replace("'", "''") + "'")
                End If

                If seleccion.Count > 0 Then
                    ' Uses the first matching row's IMPORTE; with no match the cell keeps its
                    ' default value.
                    e.Value = System.Convert.ToDecimal(seleccion(0)("IMPORTE").ToString())
                End If
            End If
        End If
    End Sub

    Private Sub ShowCancelledBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowCancelledBarButtonItem.ItemClick
        ' Flips m_IsCancelledVisible and sets the caption to name the action the next click will
        ' take.
        If m_IsCancelledVisible = True Then
            m_IsCancelledVisible = False
            Me.ShowCancelledBarButtonItem.Caption = "Mostrar canceladas"
        Else
            m_IsCancelledVisible = True
            Me.ShowCancelledBarButtonItem.Caption = "Ocultar canceladas"
        End If
        ' Clicks the search button in code, so its Click handling runs after the flag has changed.
        SearchSimpleButton.PerformClick()
    End Sub

    Private Sub ImportGrid1View_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles ImportGrid1View.RowStyle
        Dim Gridview As GridView = CType(sender, GridView)
        ' Negative handles belong to group and other non-data rows, which are left unstyled.
        If e.RowHandle >= 0 Then
            Dim Cancelado As Boolean = CBool(Gridview.GetRowCellValue(e.RowHandle, Gridview.Columns("Cancelado")))
            If Cancelado = True Then
                ' Cancelled rows are shaded with a Salmon to SeaShell background.
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

    Private Sub ImportGrid1View_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles ImportGrid1View.CustomColumnDisplayText
        ' Works on a clone, so changing the pattern affects only this copy of the en-US format.
        ' Pattern 14 writes negatives in parentheses with a space after the symbol, so -1850 shows
        ' as ($ 1,850.00).
        Dim numberFormatUs = CType(CultureInfo.CreateSpecificCulture("en-US").NumberFormat.Clone(), NumberFormatInfo)
        numberFormatUs.CurrencyNegativePattern = 14
        ' The text is built for every cell but used only for the three amount columns; all other
        ' columns keep their default display text.
        Dim mxnCurrencyString = String.Format(numberFormatUs, "{0:C2}", e.Value)

        If e.Column.FieldName = "Total" Or e.Column.FieldName = "Subtotal" Or e.Column.FieldName = "Iva" Then

            e.DisplayText = mxnCurrencyString
        End If
    End Sub

    Private Sub ShowInfoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowInfoBarButtonItem.ItemClick
        ' Toggles the preview section under each row on and off.
        If ImportGrid1View.OptionsView.ShowPreview Then
            ImportGrid1View.OptionsView.ShowPreview = False
        Else
            ImportGrid1View.OptionsView.ShowPreview = True
        End If
    End Sub

End Class
