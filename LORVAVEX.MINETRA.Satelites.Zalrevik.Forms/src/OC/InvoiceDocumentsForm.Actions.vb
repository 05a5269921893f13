' Handlers for the ribbon buttons and the grid on the invoice documents form, plus the form's
' initial filter setup. Most handlers share one pattern: check the grid's checkbox selection, read
' the order, line item, UUID and project key from the selected row, resolve a per-project
' connection string through OCMultiempresaBAL, and then either call the business layer directly or
' open a modal dialog. Posting and voucher display build their arguments on the UI thread and hand
' the work to a new thread through Callback. Several handlers guard against re-entry with the
' shared bEnableEvents flag, which is set to False on entry. EstatusBusqueda, the status of the
' current search, decides which actions are allowed.
Imports System.Threading
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CFD
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataAccessLayer.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.Digitalizador
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports DevExpress.XtraEditors

Namespace OC
    Partial Public Class InvoiceDocumentsForm
        Inherits eBookGeneralRibbonForm

        ''' <summary>
        ''' Marks every checked invoice as manually posted. It stops first when the current search
        ''' status is in-authorization or already registered. It then asks for confirmation, makes
        ''' sure all rows belong to one company, and saves each row's order line as Registrada with
        ''' TipoContabilizado set to Manual.
        ''' </summary>
        Private Sub ContabilizacionManualBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ContabilizacionManualBarButtonItem.ItemClick
            ' bEnableEvents works as a re-entry guard. It is set to False for the duration of the
            ' handler and restored in Finally, so a second click while this runs does nothing.
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    ' EstatusBusqueda is the status filter of the whole search, not of each row,
                    ' so this check rejects the entire selection at once.
                    If EstatusBusqueda = CLS_gControlOrdenCompra_Info.EstatusFactura.En_Proceso_Autorizacion Then
                        MessageBox.Show($"Los comprobantes con estatus: [{EstatusBusqueda}] no se pueden contabilizar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                    If EstatusBusqueda = CLS_gControlOrdenCompra_Info.EstatusFactura.Registrada Then
                        MessageBox.Show($"Los comprobantes con estatus: [{EstatusBusqueda}] no se pueden contabilizar mas de una vez.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                    Cursor = Cursors.WaitCursor
                    SetProgramMessage("Actualizando registro...")

                    Dim UltimoProveedor = String.Empty
                    ' A missing selection object and an empty selection both end up in the Else
                    ' branch, which only shows a message.
                    If TempGridCheckBoxRowSelection IsNot Nothing AndAlso TempGridCheckBoxRowSelection.SelectedCount > 0 Then
                        Dim answer = MessageBox.Show("¿Desea marcar los registros como completados?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' Exit Sub inside the Try still runs the Finally block, so the cursor, the
                        ' status message and bEnableEvents are restored on a No answer.
                        If answer = Windows.Forms.DialogResult.No Then Exit Sub
                        Dim EmpresaAnterior = String.Empty
                        ' The company check runs over every selected row before any save. A mixed
                        ' selection therefore leaves the data unchanged. For example, companies
                        ' "ACME" and "acme" pass because the comparison is OrdinalIgnoreCase, but
                        ' "ACME" followed by "BETA" stops at the second row.
                        For index = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                            Dim current_row = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(index), DataRowView).Row
                            ' The first row seeds EmpresaAnterior, and each later row is compared
                            ' against it.
                            If String.IsNullOrEmpty(EmpresaAnterior) Then
                                EmpresaAnterior = If(IsDBNull(current_row), String.Empty, current_row("Empresa").ToString())
                            End If
                            If Not EmpresaAnterior.Equals(current_row("Empresa").ToString(), StringComparison.OrdinalIgnoreCase) Then
                                MessageBox.Show($"Debe seleccionar comprobantes de la misma empresa.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            End If
                        Next

                        ' The project key comes only from the first selected row and is used to
                        ' resolve the connection string for every row in the save loop.
                        Dim ProjectKey = CStr(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn))
                        For index = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1

                            ' The selected rows are read by index into the checkbox selection, not
                            ' by grid handle, so hidden or re-sorted grid rows do not change which
                            ' records are saved.
                            Dim current_row = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(index), DataRowView).Row
                            If current_row Is Nothing Then
                                Return
                            End If
                            Dim oc As String = current_row(OrdenCompraGridColumn.FieldName).ToString()
                            Dim part As String = current_row(PartidaGridColumn.FieldName).ToString()
                            ' A fresh business object with the project's connection string is
                            ' built on each pass. Every order line is loaded and saved against
                            ' that project's database.
                            Dim conn As String = OCMultiempresaBAL.GetProjectConnectionString(ProjectKey)
                            Dim cOCBAL = New CLS_gControlOrdenCompra_BAL With {
                                .ConnectionString = conn
                        }

                            ' The entity is looked up by purchase order and line item, changed in
                            ' memory, and written back with Save. Each row is saved separately,
                            ' with no shared transaction across the loop.
                            Dim oc_data = cOCBAL.GetEntityObjectOCByPart(oc, part)
                            oc_data.Estatus = CLS_gControlOrdenCompra_Info.EstatusFactura.Registrada
                            oc_data.TipoContabilizado = CLS_gControlOrdenCompra_Info.TipoContabilizacion.Manual
                            cOCBAL.Save(oc_data)
                        Next
                    Else
                        MessageBox.Show("Debe seleccionar al menos un comprobante", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                    MessageBox.Show($"Información actualizada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Clicking the search button programmatically re-runs the current query, so
                    ' the grid reflects the new statuses.
                    SearchSimpleButton.PerformClick()
                Catch ex As Exception
                    ' Any exception from lookup or save ends the loop at that row and is shown as
                    ' a warning. Rows saved before it keep their new status.
                    MessageBox.Show($"ContabilizacionManualBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try


            End If
        End Sub

        ''' <summary>
        ''' Posts only the first selected invoice. The actual posting is delegated to Contabilizar
        ''' on a background thread once the status and origin checks pass.
        ''' </summary>
        Private Sub ContabilizarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ContabilizarBarButtonItem.ItemClick
            Try
                ' ValidateRowSelected runs before the status checks. Without a valid selection, no
                ' status message is shown at all.
                If Not ValidateRowSelected() Then
                    Exit Sub
                End If
                If EstatusBusqueda = CLS_gControlOrdenCompra_Info.EstatusFactura.En_Proceso_Autorizacion Then
                    MessageBox.Show($"Los comprobantes con estatus: [{EstatusBusqueda}] no se pueden contabilizar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                If EstatusBusqueda = CLS_gControlOrdenCompra_Info.EstatusFactura.Registrada Then
                    MessageBox.Show($"Los comprobantes con estatus: [{EstatusBusqueda}] no se pueden contabilizar mas de una vez.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                Dim currentRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView).Row
                If currentRow Is Nothing Then
                    Exit Sub
                End If
                Dim OrdenCompra As String = currentRow(OrdenCompraGridColumn.FieldName).ToString()
                Dim Partida As String = currentRow(PartidaGridColumn.FieldName).ToString()
                ' OrigenSystem records which system already posted the invoice. An empty or
                ' whitespace value skips the check, and only the value MERKSYST, compared
                ' case-insensitively, blocks posting.
                Dim OrigenContabilizacion = currentRow(OrigenSystemGridColumn.FieldName).ToString()
                If Not String.IsNullOrWhiteSpace(OrigenContabilizacion) Then
                    If OrigenContabilizacion.Equals("MERKSYST", StringComparison.OrdinalIgnoreCase) Then
                        MessageBox.Show("Ya ha sido contabilizado desde MERKSYST.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                End If


                ' The session variable for the voucher folio is cleared before the background run
                ' starts.
                SessionBal.putVar("xGDC490010.FOLIO_POLIZA", "")

                ' All values for the thread are gathered here on the UI thread and captured by the
                ' lambda. The background method then receives plain values instead of reading the
                ' grid controls itself.
                Dim User = gUsuario.Iniciales
                Dim Password = gUsuario.Password
                Dim UUID As String = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView)(UUIDGridColumn.FieldName)
                Dim ProjectId As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectIdGridColumn)
                Dim ProjectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)
                Dim SessionId As Integer = SessionBal.getSessionId
                ' A DBNull folio becomes 0. Otherwise the grid value is converted to Integer on
                ' assignment.
                Dim FolioPoliza As Integer = If(IsDBNull(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), FolioPolizaGridColumn)), 0, FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), FolioPolizaGridColumn))

                ' Posting itself runs in Contabilizar on a new thread started through Callback.
                Callback.RunMethod(New Thread(Sub() Contabilizar(User, Password, UUID, ProjectId, ProjectKey, SessionId, FolioPoliza, 1, OrdenCompra, Partida)))

            Catch ex As Exception
                MessageBox.Show($"ContabilizarBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        End Sub
        ''' <summary>
        ''' Shows the accounting voucher of the first selected invoice. It first raises a splash
        ''' through Callback, then delegates loading to ShowPoliza on a background thread.
        ''' </summary>
        Private Sub ShowPolizaBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowPolizaBarButtonItem.ItemClick
            Try
                If Not ValidateRowSelected() Then
                    Exit Sub
                End If

                ' The splash is raised before the status check. The early-return path below
                ' therefore fires FINISHED itself to close it.
                Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Cargando Póliza..."})

                ' Only invoices searched under the Registrada status have a voucher. Any other
                ' search status ends here with a message.
                If EstatusBusqueda <> CLS_gControlOrdenCompra_Info.EstatusFactura.Registrada Then
                    MessageBox.Show($"Los comprobantes con estatus: [{EstatusBusqueda}] no tienen poliza.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
                    Return
                End If

                Dim User = gUsuario.Iniciales
                Dim Password = gUsuario.Password
                Dim UUID As String = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView)(UUIDGridColumn.FieldName)
                Dim ProjectId As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectIdGridColumn)
                Dim ProjectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)
                Dim SessionId As Integer = SessionBal.getSessionId
                ' As in posting, a DBNull folio becomes 0 before it is passed to the thread.
                Dim FolioPoliza As Integer = If(IsDBNull(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), FolioPolizaGridColumn)), 0, FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), FolioPolizaGridColumn))

                ' Loading the voucher runs in ShowPoliza on a new thread started through Callback.
                Callback.RunMethod(New Thread(Sub() ShowPoliza(User, Password, UUID, ProjectId, ProjectKey, SessionId, FolioPoliza, 0)))

            Catch ex As Exception
                MessageBox.Show($"ShowPolizaBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        End Sub
        ''' <summary>
        ''' Closes the purchase order of the first selected invoice in the database of that
        ''' invoice's project. It first refuses when any line item is still unassigned, then asks
        ''' for confirmation only when the order is still open.
        ''' </summary>
        Private Sub CloseOCBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseOCBarButtonItem.ItemClick
            Try
                If Not ValidateRowSelected() Then
                    Exit Sub
                End If

                Dim oc As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), OrdenCompraGridColumn.FieldName)
                Dim ProjectKey = CStr(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn))
                Dim connString = OCMultiempresaBAL.GetProjectConnectionString(ProjectKey)
                ' The pending line item check comes before the open check. An order with
                ' unassigned lines is never offered for closing, even if it is open.
                If OCMultiempresaBAL.ExistsPartidasPendientes(oc, connString) Then
                    MessageBox.Show($"La orden de compra [{oc}] tiene partidas sin asignar", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                ' When the order is already closed, the Else branch only reports it.
                ' CerrarOrdenCompra runs only after an explicit Yes.
                If OCMultiempresaBAL.IsOpenOC(oc, connString) Then
                    Dim mAnswer = MessageBox.Show($"¿Desea cerrar la orden de compra [{oc}]?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If mAnswer = DialogResult.Yes Then
                        OCMultiempresaBAL.CerrarOrdenCompra(oc, connString)
                        MessageBox.Show($"La orden de compra [{oc}] se cerro correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show($"La orden de compra [{oc}] ya ha sido cerrada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show($"CloseOCBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub
        ''' <summary>
        ''' Exports the invoice grid to an Excel file and opens it. The cursor, status message and
        ''' bEnableEvents are reset in Finally whether or not the export fails.
        ''' </summary>
        Private Sub ExportExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportExcelBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor
                    SetProgramMessage("Exportando al archivo de Excel...")
                    CLS_Excel.ExportAndOpenExcelFile(FacturasGridControl)

                Catch ex As Exception
                    MessageBox.Show($"ExportExcelBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Opens the attachment dialog for the first selected invoice. The dialog receives the
        ''' invoice's document id, UUID and its project's connection string, so attachments are
        ''' stored against that project.
        ''' </summary>
        Private Sub AdjuntarArchivoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AdjuntarArchivoBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    ' This Exit Sub still passes through Finally, which turns bEnableEvents back
                    ' on.
                    If Not ValidateRowSelected() Then
                        Exit Sub
                    End If

                    Dim ProjectKey = CStr(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn))
                    Dim ConnectionString = OCMultiempresaBAL.GetProjectConnectionString(ProjectKey)
                    Dim currentRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView).Row
                    Dim DocId = currentRow(IdGridColumn.FieldName).ToString()
                    Dim UUID = currentRow(UUIDGridColumn.FieldName).ToString()
                    Dim XDigitalizador As New xGDC500010 With {.DocId = DocId, .UUID = UUID, .NewConnectionString = ConnectionString}
                    ' ShowDialog is modal, so bEnableEvents stays False until the dialog closes.
                    XDigitalizador.ShowDialog()
                Catch ex As Exception
                    MessageBox.Show($"AdjuntarArchivoBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    bEnableEvents = True
                End Try

            End If
        End Sub
        ''' <summary>
        ''' Opens the notes dialog for the first selected invoice with the same document id, UUID
        ''' and project connection string as the attachment dialog.
        ''' </summary>
        Private Sub AdjuntarNotasBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AdjuntarNotasBarButtonItem.ItemClick
            If bEnableEvents Then
                ' Here the guard is cleared before the Try, but it is still restored in Finally on
                ' every exit path, including the validation Exit Sub.
                bEnableEvents = False
                Try
                    If Not ValidateRowSelected() Then
                        Exit Sub
                    End If

                    Dim ProjectKey = CStr(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn))
                    Dim ConnectionString = OCMultiempresaBAL.GetProjectConnectionString(ProjectKey)
                    Dim currentRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView).Row
                    Dim DocId = currentRow(IdGridColumn.FieldName).ToString()
                    Dim UUID = currentRow(UUIDGridColumn.FieldName).ToString()
                    Dim XCFDNotes = New NotesForm With {.UUID = UUID, .DocId = DocId, .NewConnectionString = ConnectionString}
                    XCFDNotes.ShowDialog()

                Catch ex As Exception
                    MessageBox.Show($"AdjuntarNotasBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    bEnableEvents = True
                End Try

            End If
        End Sub
        ''' <summary>
        ''' Rejects the first selected invoice after asking for a reason in a ResultControl dialog.
        ''' On success it shows a confirmation and asks the form, through Callback, to reload the
        ''' grid.
        ''' </summary>
        Private Sub BtnRechazarFactura_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnRechazarFactura.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor
                    If Not ValidateRowSelected() Then
                        Exit Sub
                    End If

                    ' The UUID comes from the row view by field name, and the project key is read
                    ' through the grid handle. A blank project key skips the whole rejection
                    ' without a message.
                    Dim UUID As String = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView)(UUIDGridColumn.FieldName)
                    Dim ProjectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)
                    If Not String.IsNullOrWhiteSpace(ProjectKey) Then
                        Dim ConnectionString = OCMultiempresaBAL.GetProjectConnectionString(ProjectKey)
                        Dim mBAL As New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}
                        Dim mInfo As New CLS_gMaestraInfo
                        Dim formulario2 As New ResultControl()
                        ' The dialog only offers OK, so its result is not checked. An empty reason
                        ' text is what decides that nothing is rejected.
                        Dim resultado As DialogResult = XtraDialog.Show(formulario2, "", MessageBoxButtons.OK)
                        Dim Motivo = formulario2.texto.Text

                        If Motivo.Length > 0 Then
                            Rechazar(UUID, Motivo, mBAL.ConnectionString)
                            MessageBox.Show("OC rechazada con éxito.")
                            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "RELOADGRID"})
                        End If

                    End If
                Catch ex As Exception
                    ' Errors here are reported through a Callback ERROR event instead of a message
                    ' box, and the handler name in the text is fixed.
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = $"ShowXMLBarButtonItem_ItemClick:{ex.Message}"})
                Finally
                    ' Finally clears the checkbox selection and fires FINISHED on every path,
                    ' including a failed validation or an empty reason.
                    TempGridCheckBoxRowSelection.ClearSelection()
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
                End Try

            End If
        End Sub
        ''' <summary>
        ''' Changes the expense account of the first selected invoice's order line. The new account
        ''' and its description come from the row chosen in the AyudaGastos lookup.
        ''' </summary>
        Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CambiarGastosBarButtonItem.ItemClick
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    Cursor = Cursors.WaitCursor
                    If Not ValidateRowSelected() Then
                        Exit Sub
                    End If

                    Dim UUID As String = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView)(UUIDGridColumn.FieldName)
                    Dim OrdenCompra As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), OrdenCompraGridColumn)
                    Dim PartidaCompra As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), PartidaGridColumn)
                    Dim ProjectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)
                    ' As in rejection, a blank project key silently skips the change.
                    If Not String.IsNullOrWhiteSpace(ProjectKey) Then
                        Dim ConnectionString = OCMultiempresaBAL.GetProjectConnectionString(ProjectKey)
                        Dim mBAL As New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}
                        Dim mInfo As New CLS_gMaestraInfo
                        Dim drGasto As DataRow = AyudaGastos()
                        ' AyudaGastos returning Nothing means no expense row was picked, so
                        ' nothing is changed and no message is shown.
                        If drGasto IsNot Nothing Then
                            ' The lookup row must provide CuentaContable and Descripcion columns.
                            ' They are passed together with the UUID, order and line item to
                            ' CambiarGasto against the project's database.
                            CambiarGasto(UUID, OrdenCompra, PartidaCompra, drGasto("CuentaContable"), drGasto("Descripcion"), mBAL.ConnectionString)

                            MessageBox.Show("Se ha cambiado el gasto correctamente")
                        End If

                    End If
                Catch ex As Exception
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = $"ShowXMLBarButtonItem_ItemClick:{ex.Message}"})
                Finally
                    ' As in rejection, the selection is cleared and FINISHED is fired on every
                    ' path.
                    TempGridCheckBoxRowSelection.ClearSelection()
                    Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
                End Try

            End If
        End Sub
        ''' <summary>
        ''' Double-clicking a cell in the rejected column opens the stored rejection reason in a
        ''' read-only ResultControl. It only does so when the focused row's reason is neither DBNull
        ''' nor empty.
        ''' </summary>
        Private Sub FacturasGridView_DoubleClick(sender As Object, e As EventArgs) Handles FacturasGridView.DoubleClick
            Try
                ' The three conditions are combined with AndAlso, so evaluation stops at the first
                ' one that fails.
                If RejectedGridColumn Is FacturasGridView.FocusedColumn AndAlso
                    FacturasGridView.FocusedColumn IsNot Nothing AndAlso
                    Not IsDBNull(FacturasGridView.GetFocusedRowCellValue(MotivoRechazoGridColumn)) Then
                    Dim Texto As String = FacturasGridView.GetFocusedRowCellValue(MotivoRechazoGridColumn)
                    If Not String.IsNullOrEmpty(Texto) Then
                        Dim formulario As New ResultControl()
                        formulario.texto.Text = Texto
                        formulario.texto.ReadOnly = True
                        Dim resultado As DialogResult = XtraDialog.Show(formulario, "", MessageBoxButtons.OK)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show($"FacturasGridView_DoubleClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub
        ''' <summary>
        ''' Sets the search filters to defaults: the current year and month, and a status list built
        ''' from the EstatusFactura enum.
        ''' </summary>
        Private Sub InitialForm()

            Me.AnioSpinEdit.EditValue = DateTime.Now.Year
            ' Month runs from 1 to 12 while the combo index starts at 0, so March, month 3,
            ' selects index 2.
            Me.MesComboBoxEdit.SelectedIndex = (DateTime.Now.Month - 1)

            ' Each enum member is turned into its integer value, then paired with its name, so the
            ' combo shows names while EditValue holds the integers.
            Dim item_e = [Enum].GetValues(GetType(CLS_gControlOrdenCompra_Info.EstatusFactura)).Cast(Of Object).Select(Function(item) CInt(item))
            Dim item_v = item_e.Select(Function(item) New With {.Key = [Enum].GetName(GetType(CLS_gControlOrdenCompra_Info.EstatusFactura), item), .Value = item}).ToList()
            EstatusComboBoxEdit.Properties.DisplayMember = "key"
            EstatusComboBoxEdit.Properties.KeyMember = "key"
            EstatusComboBoxEdit.Properties.ValueMember = "value"
            EstatusComboBoxEdit.Properties.DataSource = item_v

            ' Setting EditValue to the integer 2 preselects the enum member whose underlying value
            ' is 2, because ValueMember points at the integer values.
            EstatusComboBoxEdit.EditValue = 2
        End Sub

    End Class
End Namespace
