' Handles the search and document-viewing actions of an invoice documents form. The search handler
' reads the filter editors on the UI thread, validates them, sets ribbon and column state by
' status, and then runs Search on a new thread through Callback.RunMethod. Each document viewer
' (XML, PDF, print format, cancellation acknowledgement, contract) takes the project key from the
' first checked grid row and resolves that project's connection string through OCMultiempresaBAL.
' It then loads data with business-layer objects built on that connection. The viewers share the
' bEnableEvents guard, a SHOWSPLASH/ERROR/FINISHED callback sequence and a selection clear in
' Finally, and the PDF and contract viewers write their bytes into a Temp folder through
' GetTempFilePath before opening them.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Foundation
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Foundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBook

Namespace OC
    Partial Public Class InvoiceDocumentsForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        ''' <summary>
        ''' Reads every filter into locals before any background work starts, because the worker
        ''' lambda below uses these captured values and not the editors.
        ''' </summary>
        Private Sub SearchSimpleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchSimpleButton.Click
            Try
                Cursor = Cursors.WaitCursor

                ' The spin editor's EditValue is converted implicitly to Integer, so the year is
                ' whatever number the editor holds at click time.
                Dim Year As Integer = AnioSpinEdit.EditValue
                Dim mesFiscal = MesComboBoxEdit.SelectedItem.ToString
                Dim Month As Integer = 0

                If Not TodoCheckEdit.Checked Then Month = MesComboBoxEdit.Properties.Items.IndexOf(mesFiscal) + 1
                Dim Iniciales As String = gUsuario.Iniciales
                Dim Estatus As Integer = CInt(EstatusComboBoxEdit.EditValue)
                ' EstatusBusqueda keeps the searched status on the form, so other members can use
                ' the status the grid was loaded with, even if the combo is changed later.
                EstatusBusqueda = CInt(EstatusComboBoxEdit.EditValue)

                ' The corporate configuration is loaded on every click and before validation, so
                ' it is current before OCMultiempresaBAL is used in Search or in the viewers.
                OCMultiempresaBAL.LoadConfigCorp()

                ' Any year before 2011 stops the search here with an information message, and no
                ' thread is started.
                If Year < 2011 Then
                    MessageBox.Show("Debe establecer un año superior al 2011", "Información",
                                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Exit Sub
                End If

                If String.IsNullOrWhiteSpace(Month) Then
                    MessageBox.Show("Debe seleccionar un mes", "Información",
                                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                'según el estatus habilita los botones de la cinta
                Me.EnableButtons(Estatus)
                ' The gastos button is disabled only for the En_Proceso_Autorizacion status and
                ' enabled for every other status.
                If Estatus = Core.EntityObjects.OC.CLS_gControlOrdenCompra_Info.EstatusFactura.En_Proceso_Autorizacion Then
                    Me.CambiarGastosBarButtonItem.Enabled = Not True
                Else
                    Me.CambiarGastosBarButtonItem.Enabled = True

                End If

                ' For status 1 (no control row, so no Rechazado column) the rejected column is hidden and rejecting is disabled. Every
                ' other status shows and enables both.
                If Estatus = Core.EntityObjects.OC.CLS_gControlOrdenCompra_Info.EstatusFactura.En_Proceso_Autorizacion Then
                    Me.RejectedGridColumn.Visible = False
                    Me.BtnRechazarFactura.Enabled = False
                Else
                    Me.RejectedGridColumn.Visible = True
                    Me.BtnRechazarFactura.Enabled = True

                End If

                ' The lambda captures the values read above, so Search uses them rather than
                ' reading the editors from the worker thread.
                Callback.RunMethod(New Threading.Thread(Sub() Search(Year, Month, Iniciales, Estatus)))
            Catch ex As Exception
                MessageBox.Show(String.Format("SearchSimpleButton_Click:{0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        ''' <summary>
        ''' Disables month selection while the "all" check box is set, which matches the search
        ''' handler leaving Month at 0 in that case.
        ''' </summary>
        Private Sub TodoCheckEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodoCheckEdit.CheckedChanged
            Try
                MesComboBoxEdit.Enabled = Not TodoCheckEdit.Checked
            Catch ex As Exception
                MessageBox.Show(String.Format("TodoCheckEdit_CheckedChanged:{0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        End Sub

        ''' <summary>
        ''' The bEnableEvents check ends the handler at once while the flag is False. The flag is
        ''' cleared before any work, so a second click cannot start another load while this one
        ''' runs.
        ''' </summary>
        Private Sub ShowXMLBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowXMLBarButtonItem.ItemClick
            If Not bEnableEvents Then Exit Sub
            bEnableEvents = False
            Try
                Cursor = Cursors.WaitCursor

                ' If no valid row is selected, the handler exits before the splash is shown. The
                ' Finally block still clears the selection and fires FINISHED.
                If Not ValidateRowSelected() Then Exit Sub

                ' SHOWSPLASH carries the general and detail messages for the wait screen. The
                ' ERROR and FINISHED events later on the same callback close out that sequence.
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH",
                                                                         .MssgGral = "Por favor, espere un momento...",
                                                                         .MssgDet = "Cargando XML..."})
                ' The UUID comes from the first checked row's DataRowView, read by the UUID
                ' column's field name. The project key comes from the grid cell at that row's
                ' handle.
                Dim UUID As String = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView)(UUIDGridColumn.FieldName)
                Dim projectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)

                ' A blank project key skips the whole load silently, because no connection string
                ' can be resolved for it.
                If Not String.IsNullOrWhiteSpace(projectKey) Then
                    Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)

                    Dim gComprobanteBAL = New Core.BusinessLayer.CLS_gMaestraBAL() With {.ConnectionString = connectionString}
                    Dim gComprobante As New Core.EntityObjects.CLS_gMaestraInfo

                    ' Only the XML property of a new entity is filled, looked up by UUID, and that
                    ' entity is what XmlViewForm receives.
                    gComprobante.XML = gComprobanteBAL.GetGenericXML(UUID)

                    ' An empty or whitespace XML result is reported to the user and no viewer is
                    ' opened.
                    If String.IsNullOrWhiteSpace(gComprobante.XML) Then
                        MessageBox.Show("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT.", "Información",
                                                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Using XML As New XmlViewForm
                        XML.gMaestraInfo = gComprobante
                        XML.ShowDialog()
                    End Using
                End If

            Catch ex As Exception
                ' Any failure becomes an ERROR callback event tagged with the handler name, not a
                ' direct message box.
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR",
                                                                          .MssgError = String.Format("ShowXMLBarButtonItem_ItemClick:{0}", ex.Message)})
            Finally
                ' The selection is cleared on every exit path, including the early Exit Sub
                ' returns, so the next action starts with no rows checked.
                TempGridCheckBoxRowSelection.ClearSelection()
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
            End Try


        End Sub

        ''' <summary>
        ''' Shows the stored PDF of the first checked document, or, when it has none, offers to
        ''' attach one from disk and save it.
        ''' </summary>
        Private Sub ShowPDFBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowPDFBarButtonItem.ItemClick
            If Not bEnableEvents Then Exit Sub
            bEnableEvents = False
            Try
                Cursor = Cursors.WaitCursor

                If Not ValidateRowSelected() Then Exit Sub

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH",
                                                                         .MssgGral = "Por favor, espere un momento...",
                                                                         .MssgDet = "Cargando PDF..."})
                ' Unlike the XML viewer, the project key is not checked for blank before the
                ' connection string is requested.
                Dim projectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)
                Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)
                Dim gComprobanteBAL = New Core.BusinessLayer.CLS_gMaestraBAL() With {.ConnectionString = connectionString}
                Dim selectedRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView).Row
                Dim gComprobante As Core.EntityObjects.CLS_gMaestraInfo

                ' The full entity is built from the selected DataRow. Its XML is then loaded
                ' separately by the entity's own uuid.
                gComprobante = gComprobanteBAL.GetEntityObjects(selectedRow)

                gComprobante.XML = gComprobanteBAL.GetGenericXML(gComprobante.uuid)

                ' An IdPDF greater than zero is taken to mean an attachment record exists. Zero or
                ' a negative value goes to the attach branch.
                If gComprobante.IdPDF > 0 Then
                    Dim fileAttach As CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo
                    Dim FileAttachBAL = New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach() With {.ConnectionString = connectionString}

                    fileAttach = FileAttachBAL.GetFileAttach(gComprobante.IdPDF, True)

                    If fileAttach Is Nothing Then
                        MessageBox.Show("No se puede obtener el archivo adjunto", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Exit Sub
                    End If

                    ' Files are written under a Temp folder next to the executable, which is
                    ' created the first time it is needed.
                    Dim TempFolder As String = IO.Path.Combine(Application.StartupPath, "Temp")

                    If Not IO.Directory.Exists(TempFolder) Then IO.Directory.CreateDirectory(TempFolder)

                    ' GetTempFilePath keeps only the file-name part of the stored name and
                    ' confirms it resolves inside TempFolder before anything is written.
                    Dim fullPathTemp As String = GetTempFilePath(TempFolder, fileAttach.FileName)

                    PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(fullPathTemp, fileAttach.FileData)

                    ' The temp file is opened by file name through Process, and the handler blocks
                    ' on the UI thread until that process ends.
                    Using proceso As New Process()
                        proceso.StartInfo.FileName = fullPathTemp
                        proceso.Start()
                        Try
                            ' WaitForExit throws when Start did not associate a process, for
                            ' example when the file is handed to an already running viewer. That
                            ' exception is ignored so the handler can still finish.
                            proceso.WaitForExit()
                        Catch
                        End Try
                        ' After the viewer exits, or after the ignored exception, the UI thread
                        ' pauses another three seconds before the splash is closed.
                        System.Threading.Thread.Sleep(3000)
                    End Using

                Else
                    Dim result As DialogResult = MessageBox.Show("Este documento no tiene un PDF adjunto, ¿desea agregar uno?", "Información",
                                                                MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                    ' Answering No ends the handler, and the Finally block still clears the
                    ' selection and fires FINISHED.
                    If result = DialogResult.No Then Exit Sub

                    Using openDialog As New OpenFileDialog

                        openDialog.Filter = "Pdf files (*.pdf)|*.pdf"
                        openDialog.RestoreDirectory = True

                        If openDialog.ShowDialog() = DialogResult.OK Then
                            Dim FileAttachBAL = New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach() With {.ConnectionString = connectionString}
                            Dim fileAttach = New CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo
                            With fileAttach
                                .AttachDate = Date.Today
                                ' IdSec ties the attachment to this document's ID, and ProgramSec
                                ' tags it with a fixed program name.
                                .IdSec = gComprobante.ID
                                .ProgramSec = "ZalrevikPDF"
                                ' The stored name joins Serie and Folio with no separator. For
                                ' example, Serie "A" and Folio "123" give "A123.pdf".
                                .FileName = String.Format("{0}{1}.pdf", gComprobante.Serie, gComprobante.Folio)
                                .FileData = IO.File.ReadAllBytes(openDialog.FileName)
                                .ContentType = "PDF"
                            End With

                            ' Save returns the new attachment id. It is stored in IdPDF before the
                            ' document is saved, so the saved document points at the new PDF.
                            gComprobante.IdPDF = FileAttachBAL.Save(fileAttach)

                            gComprobanteBAL.Save(gComprobante, Nothing, Nothing)

                            MessageBox.Show("El PDF se adjunto correctamente", "Información",
                                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

                            ' Re-running the search reloads the grid with the current filter
                            ' editors, so the new IdPDF is reflected in the rows.
                            SearchSimpleButton.PerformClick()
                        End If
                    End Using

                End If

            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR",
                                                                          .MssgError = String.Format("ShowPDFBarButtonItem_ItemClick:{0}", ex.Message)})
            Finally
                TempGridCheckBoxRowSelection.ClearSelection()
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
            End Try


        End Sub

        ''' <summary>
        ''' Prints the report format for all checked documents of one company. QR rows are built for
        ''' each document before the report runs and removed afterward.
        ''' </summary>
        Private Sub ShowFormatBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowFormatBarButtonItem.ItemClick
            If Not bEnableEvents Then Exit Sub
            bEnableEvents = False
            Try
                Cursor = Cursors.WaitCursor

                ' Multiple rows are allowed here, so this checks only that at least one row is
                ' checked and does not call ValidateRowSelected.
                If TempGridCheckBoxRowSelection Is Nothing OrElse TempGridCheckBoxRowSelection.SelectedCount <= 0 Then
                    MessageBox.Show("Debe seleccionar al menos un comprobante", "Información",
                                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH",
                                                                         .MssgGral = "Por favor, espere un momento...",
                                                                         .MssgDet = "Cargando Formato..."})
                ' The connection comes from the first checked row's project key and is used for
                ' every checked row in the loop below.
                Dim projectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)
                Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)
                Dim gComprobanteBAL = New Core.BusinessLayer.CLS_gMaestraBAL() With {.ConnectionString = connectionString}

                Dim selectedRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView).Row
                Dim gComprobante As Core.EntityObjects.CLS_gMaestraInfo

                gComprobante = gComprobanteBAL.GetEntityObjects(selectedRow)

                Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL() With {.ConnectionString = connectionString}
                Dim rpt As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
                ' The report is chosen from the first row's Origen. A trimmed, case-insensitive
                ' match on "Recibos de Nómina" selects GetRecibos, and any other origin selects
                ' GetComprobantes.
                If String.Equals(gComprobante.Origen.Trim(), "Recibos de Nómina".Trim(), StringComparison.OrdinalIgnoreCase) Then
                    rpt = rptBal.GetReport("GetRecibos")
                Else
                    rpt = rptBal.GetReport("GetComprobantes")

                End If

                ' A missing report definition is raised as an exception, so it reaches the ERROR
                ' callback.
                If rpt Is Nothing Then Throw New Exception("No se ha encontrado el reporte.")

                Dim args As New ArrayList
                Dim ids As String = String.Empty

                'Imprimir codigos qr
                Dim qrBal As New Core.BusinessLayer.CLS_QRCodeBAL() With {.ConnectionString = connectionString}
                Dim comp As Core.EntityObjects.CLS_gComprobanteInfo
                ' The same constant is passed to every QR insert and delete call, so the cleanup
                ' removes exactly the rows this loop inserted.
                Const QR As Integer = 98
                Dim gComprobanteDetBAL = New Core.BusinessLayer.CLS_gComprobanteBAL() With {.ConnectionString = connectionString}

                Dim empresa As String = String.Empty
                For I = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                    selectedRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(I), DataRowView).Row
                    ' The first row's Empresa becomes the reference, and every later row is
                    ' compared to it without regard to case.
                    If String.IsNullOrWhiteSpace(empresa) Then empresa = selectedRow("Empresa").ToString
                    If Not empresa.Equals(selectedRow("Empresa").ToString, StringComparison.OrdinalIgnoreCase) Then
                        MessageBox.Show("Solo puede seleccionar comprobantes de la misma empresa.", "Información",
                                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' On a company mismatch, the QR rows inserted so far are deleted by the
                        ' ids gathered up to this point. The mismatching row's id is not yet in
                        ' ids and has no QR row yet.
                        qrBal.DeleteQRCode(QR, ids)
                        Exit Sub
                    End If

                    gComprobante = gComprobanteBAL.GetEntityObjects(selectedRow)
                    ' The ids are joined with commas in selection order. For example, IDs 5, 9 and
                    ' 12 give "5,9,12", which becomes the report's only argument.
                    If String.IsNullOrWhiteSpace(ids) Then
                        ids = gComprobante.ID.ToString
                    Else
                        ids = String.Format("{0},{1}", ids, gComprobante.ID.ToString)
                    End If

                    comp = gComprobanteDetBAL.GetEntityObject(gComprobante.ID)
                    ' A QR row is inserted only when a detail record exists for the ID. Documents
                    ' without one still go into ids and are printed.
                    If Not comp Is Nothing Then
                        With gComprobante
                            qrBal.BuildAndInsertQRCode(QR, .ID, .Total, .TipoDeCambio, .Version, comp.SelloCFD, .RFCEmisor, .RFCReceptor, .uuid, 2)
                        End With
                    End If
                Next

                args.Add(ids)

                Dim frmRpt As New WinForms.eBook.CLS_Report() With {.connectionString = connectionString}

                ' The Try/Finally removes the temporary QR rows even when the report throws. The
                ' exception still reaches the outer Catch.
                Try
                    frmRpt.PerformReport(rpt.Id, args, 0)
                Finally
                    qrBal.DeleteQRCode(QR, ids)
                End Try

                TempGridCheckBoxRowSelection.ClearSelection()
            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR",
                                                                          .MssgError = String.Format("ShowFormatBarButtonItem_ItemClick:{0}", ex.Message)})
            Finally
                TempGridCheckBoxRowSelection.ClearSelection()
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
            End Try
        End Sub

        ''' <summary>
        ''' Shows the cancellation acknowledgement of the first checked document, but only when that
        ''' document is cancelled and has a non-blank AcuseCancelado.
        ''' </summary>
        Private Sub ShowAcuseBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
            If Not bEnableEvents Then Exit Sub
            bEnableEvents = False
            Try
                Cursor = Cursors.WaitCursor

                If TempGridCheckBoxRowSelection Is Nothing OrElse TempGridCheckBoxRowSelection.SelectedCount <= 0 Then
                    MessageBox.Show("Debe seleccionar al menos un comprobante", "Información",
                                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH",
                                                                         .MssgGral = "Por favor, espere un momento...",
                                                                         .MssgDet = "Cargando Acuse..."})

                Dim projectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)
                Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)
                Dim gComprobanteBAL = New Core.BusinessLayer.CLS_gMaestraBAL() With {.ConnectionString = connectionString}

                Dim selectedRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView).Row

                If selectedRow Is Nothing Then Exit Sub

                Dim gComprobante As Core.EntityObjects.CLS_gMaestraInfo = gComprobanteBAL.GetEntityObjects(selectedRow)

                ' The document is rebuilt from its grid row, and an uncancelled document stops
                ' here with an information message.
                If Not gComprobante.Cancelado Then
                    MessageBox.Show("Este comprobante no esta cancelado.", "Información",
                                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim AcuseCancelado As String = gComprobante.AcuseCancelado

                If String.IsNullOrWhiteSpace(AcuseCancelado) Then
                    MessageBox.Show("Este comprobante no tiene Acuse de Cancelación", "Información",
                                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' CancelAckForm shows the entity's AcuseCancelado. The Using block
                ' disposes it after the dialog closes.
                Using Acuse As New CancelAckForm() With {.gMaestraInfo = gComprobante}
                    Acuse.ShowDialog()
                End Using

            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR",
                                                                          .MssgError = String.Format("ShowAcuseBarButtonItem_ItemClick:{0}", ex.Message)})
            Finally
                TempGridCheckBoxRowSelection.ClearSelection()
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
            End Try
        End Sub

        ''' <summary>
        ''' Finds the contracts stored for the first checked row's issuer RFC in the kiosk database,
        ''' lets the user pick one when there are several, and opens its file.
        ''' </summary>
        Private Sub ShowContratoBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowContratoBarButtonItem.ItemClick
            If Not bEnableEvents Then Exit Sub
            Try
                bEnableEvents = False
                Cursor = Cursors.WaitCursor

                If Not ValidateRowSelected() Then Exit Sub

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH",
                                                                         .MssgGral = "Por favor, espere un momento...",
                                                                         .MssgDet = "Cargando Contrato..."})

                Dim RFC As String = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), DataRowView)(RFCEmisorGridColumn.FieldName)
                Dim projectKey As String = FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn)

                If Not String.IsNullOrWhiteSpace(projectKey) Then
                    Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)
                    ' The contract lookups use a kiosk connection derived from the project's
                    ' connection string, not the project connection itself.
                    Dim kioskoConnection As String = OCMultiempresaBAL.GetKioskoConnection(connectionString)
                    Dim dt As DataTable

                    dt = OCMultiempresaBAL.GetContratosByRFC(RFC, kioskoConnection)

                    ' No rows, or a Nothing table, ends the handler with a message that names the
                    ' RFC.
                    If dt Is Nothing OrElse dt.Rows.Count <= 0 Then
                        MessageBox.Show(String.Format("No se encontraron contratos para el RFC: {0}", RFC), "Información",
                                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Dim dr As DataRow

                    ' A single contract is used directly. With more than one, the table goes to
                    ' ayudaF4x_ with its captions, and the row it returns is used.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        dr = dt.Rows(0)
                    Else
                        dr = PROCNASA.Funciones.ayudaF4x_(dt, "", "Ayuda contratos",
                                                  "NUM_DOC", "ID", "RFC", "RFC", "Documento", "Documento", "", "")
                    End If

                    ' A Nothing row from the picker ends the handler without opening anything.
                    If dr Is Nothing Then Exit Sub

                    ' The chosen row supplies NUM_DOC and NumeroDocumento, and these are passed
                    ' together with the RFC to fetch the row that holds the file name and bytes.
                    Dim drContratos As DataRow = OCMultiempresaBAL.GetContrato(CInt(dr("NUM_DOC").ToString), CInt(dr("NumeroDocumento")), RFC, kioskoConnection)
                    Dim TempFolder As String = IO.Path.Combine(Application.StartupPath, "Temp")
                    If Not IO.Directory.Exists(TempFolder) Then IO.Directory.CreateDirectory(TempFolder)
                    Dim fullPathTemp As String = GetTempFilePath(TempFolder, drContratos("FileName").ToString)
                    ' TryCast yields Nothing when FileData is not a byte array, so WriteFile
                    ' receives Nothing in that case.
                    Dim data() As Byte = TryCast(drContratos("FileData"), Byte())

                    PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(fullPathTemp, data)

                    Using proceso As New Process()
                        proceso.StartInfo.FileName = fullPathTemp
                        proceso.Start()
                        Try
                            proceso.WaitForExit()
                        Catch
                        End Try
                        ' Same open-and-wait pattern as the PDF viewer, but with a one-second
                        ' pause after the viewer exits.
                        Threading.Thread.Sleep(1000)
                    End Using

                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
                End If

            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR",
                                                                          .MssgError = String.Format("ShowContratoBarButtonItem_ItemClick:{0}", ex.Message)})
            Finally
                TempGridCheckBoxRowSelection.ClearSelection()
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
            End Try
        End Sub

        ''' <summary>
        ''' Builds a file path inside folder from a stored file name. It throws InvalidDataException
        ''' when no file name is left, and also when the result would not be inside folder.
        ''' </summary>
        Private Shared Function GetTempFilePath(ByVal folder As String, ByVal fileName As String) As String
            ' A Nothing name is treated as empty. GetFileName drops any directory part, so
            ' "..\x.pdf" becomes "x.pdf".
            Dim name As String = IO.Path.GetFileName(If(fileName, String.Empty))
            If String.IsNullOrWhiteSpace(name) Then Throw New IO.InvalidDataException("Nombre de archivo no válido.")
            ' Trailing separators are trimmed and exactly one is added back. This way
            ' "C:\App\Temp" and "C:\App\Temp\" both give the base "C:\App\Temp\", and a sibling
            ' such as "C:\App\TempX\a.pdf" does not match it.
            Dim baseFull As String = IO.Path.GetFullPath(folder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Dim fullPath As String = IO.Path.GetFullPath(IO.Path.Combine(folder, name))
            ' With folder "C:\App\Temp" and name "x.pdf", the full path is "C:\App\Temp\x.pdf". It
            ' starts with the base, so it is returned. Any path that resolves outside the base
            ' throws.
            If Not fullPath.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then Throw New IO.InvalidDataException("Nombre de archivo no válido.")
            Return fullPath
        End Function

    End Class
End Namespace
