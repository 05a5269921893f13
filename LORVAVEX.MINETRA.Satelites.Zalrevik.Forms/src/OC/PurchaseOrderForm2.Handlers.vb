' Event handlers for a purchase order form. They cover lookups, saving the order, numbering it,
' attaching a file, recalculating totals, keeping the grid layout, and showing the linked invoice
' as XML or PDF. Saving runs in a fixed order: the header goes to COM_OrdenesCompra and is read
' back for its NUM_DOC, so the rows of the DET table can be inserted. A line goes to COM_Partidas
' and is read back the same way. A control entry is then created and an extra document stored.
' NumOCExpress and NumPartida are set when the contract text changes and are read on save. UUID_OC
' selects the invoice for both viewers.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports System.IO
Imports System.Diagnostics.Process


Namespace OC
    Partial Public Class PurchaseOrderForm2
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        ''' <summary>
        ''' Opens the cost-centre lookup when the edit's button is pressed.
        ''' </summary>
        Private Sub TextEditCentros_ButtonPressed(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditCentros.ButtonPressed
            AyudaCentros()
        End Sub

        ''' <summary>
        ''' Opens the supplier lookup when the edit's button is pressed.
        ''' </summary>
        Private Sub TextEditCveProv_ButtonPressed(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditCveProv.ButtonPressed
            AyudaProveedores()
        End Sub

        Private Sub BarButtonItemGuardar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGuardar.ItemClick
            Try
                ' The filter 1> 2 matches no row, so both datasets open empty and serve only as
                ' tables to add the new header and line rows to.
                Dim OrdenCompra As New CLS_BookDataset("COM_OrdenesCompra", "1> 2")
                Dim Partida As New CLS_BookDataset("COM_Partidas", "1> 2")

                If FormIsValid() Then
                    ' Looks for an active order with the same type and number that already has a
                    ' NUM_DOC. A null Activo counts as active. Single quotes are doubled so the
                    ' typed text stays inside the string literals of the filter.
                    Dim ChkOC As New CLS_BookDataset("COM_OrdenesCompra", $"TipoOrden ='{Replace(TextEditTipo.Text, "'", "''")}' and isnull(Activo,0) =0 and OrdenCompra='{Replace(TextEditOC.Text, "'", "''")}' and num_doc>0")
                    If IsNothing(ChkOC) Then Exit Sub

                    ' The save only goes ahead when no such order exists. When one does, the
                    ' handler ends without a message and the form stays open.
                    If ChkOC.HeaderTable.Rows.Count = 0 Then

                        Dim Registro = OrdenCompra.HeaderTable.NewRow
                        Registro("TipoOrden") = TextEditTipo.Text
                        Registro("OrdenCompra") = TextEditOC.Text
                        Registro("ClaveProveedor") = TextEditCveProv.Text
                        Registro("NombreProveedor") = TextEditProveedor.Text
                        Registro("NoContrato") = TextEditContrato.Text
                        Registro("ConceptoGasto") = TextEditGastos.Text
                        Registro("CentroCosto") = TextEditCentros.Text
                        Registro("Justificacion") = TextEditJustificacion.Text
                        ' IIf gives 1 when several cost centres are checked and 0 otherwise.
                        Registro("CentroCostoMultiple") = IIf(CheckEditMultiple.Checked = True, 1, 0)
                        ' CDbl parses with the current culture and throws on empty or non-numeric
                        ' text. That ends the save at the Catch, before anything is written.
                        Registro("TotalSubTotal") = CDbl(TextEditSubtotal.Text)
                        Registro("TotalDescuentos") = CDbl(TextEditTotalDesc.Text)
                        Registro("TotalIVA") = CDbl(TextEditTotalIVA.Text)
                        Registro("IEPS") = CDbl(TextEditTotalIESP.Text)
                        Registro("TotalGeneral") = CDbl(TextEditTotalGen.Text)
                        Registro("RetIVA") = CDbl(TextEditRetIVA.Text)
                        Registro("RetISR") = CDbl(TextEditRetISR.Text)
                        Registro("RetFlete") = CDbl(TextEditRetFletes.Text)
                        Registro("RetIVAxArren") = CDbl(TextEditRetIvaArren.Text)
                        Registro("RetISRxArren") = CDbl(TextEditRetISRArren.Text)
                        Registro("GranTotal") = CDbl(TextEditGranTotal.Text)
                        ' The exchange rate, currency and VAT type are stored as the raw text of
                        ' their edits, with no conversion.
                        Registro("TipoCambio") = TextEditTipoCambio.Text
                        Registro("Moneda") = TextEditMoneda.Text
                        Registro("TipoIVA") = TextEditTipoIva.Text
                        OrdenCompra.HeaderTable.Rows.Add(Registro)
                        ' Update writes the header. Every step after this depends on the row now
                        ' having a NUM_DOC in the database.
                        OrdenCompra.Update()

                        ' This re-reads the order to get the NUM_DOC that the save assigned.
                        ' As in the first check, isnull treats a null Activo as 0.
                        ChkOC = New CLS_BookDataset("COM_OrdenesCompra", $"TipoOrden ='{Replace(TextEditTipo.Text, "'", "''")}' and isnull(Activo,0) =0 and OrdenCompra='{Replace(TextEditOC.Text, "'", "''")}' and num_doc>0")
                        If Not IsNothing(ChkOC) Then
                            ' The first matching row supplies NUM_DOC as text. If the re-read
                            ' finds nothing, no detail rows are inserted, but the save still goes
                            ' on to the line.
                            If ChkOC.HeaderTable.Rows.Count > 0 Then gControlOrdenBAL.InsertDetOC(DatasetOC.Tables("DET"), ChkOC.HeaderTable.Rows(0)("NUM_DOC").ToString)
                        End If

                        ' The line row takes its keys from NumPartida and NumOCExpress, which are
                        ' generated when the contract text changes. The invoice UUID comes from
                        ' UUID_OC.
                        Dim Registro2 = Partida.HeaderTable.NewRow
                        Registro2("NumeroPartida") = NumPartida
                        Registro2("NumeroOrdenCompra") = NumOCExpress
                        Registro2("UUIDFactura") = UUID_OC
                        Registro2("RFCProveedor") = TextEditCveProv.Text
                        Registro2("CentroCosto") = TextEditCentros.Text
                        Registro2("TotalSubTotal") = CDbl(TextEditSubtotal.Text)
                        Registro2("TotalDescuentos") = CDbl(TextEditTotalDesc.Text)
                        Registro2("TotalIVA") = CDbl(TextEditTotalIVA.Text)
                        Registro2("IEPS") = CDbl(TextEditTotalIESP.Text)
                        Registro2("TotalGeneral") = CDbl(TextEditTotalGen.Text)
                        Registro2("RetIVA") = CDbl(TextEditRetIVA.Text)
                        Registro2("RetISR") = CDbl(TextEditRetISR.Text)
                        Registro2("RetFlete") = CDbl(TextEditRetFletes.Text)
                        Registro2("RetIVAxArren") = CDbl(TextEditRetIvaArren.Text)
                        Registro2("RetISRxArren") = CDbl(TextEditRetISRArren.Text)
                        Registro2("GranTotal") = CDbl(TextEditGranTotal.Text)
                        Registro2("TipoCambio") = TextEditTipoCambio.Text
                        Registro2("Moneda") = TextEditMoneda.Text
                        Registro2("TipoIVA") = TextEditTipoIva.Text
                        Registro2("CtaContable") = TextEditCtaContable.Text
                        Registro2("CtaContable") = TextEditCtaContable.Text
                        Registro2("ConGasto") = TextEditGastos.Text

                        Partida.HeaderTable.Rows.Add(Registro2)
                        ' Writes the line row, which the query below then reads back by its number
                        ' pair.
                        Partida.Update()

                        'Obtiene Num_Doc para importar a detpartidas
                        Dim ChkPartida As New CLS_BookDataset("COM_Partidas", $"NumeroPartida ='{Replace(NumPartida, "'", "''")}'and NumeroOrdenCompra='{Replace(NumOCExpress, "'", "''")}' and num_doc>0")
                        If Not IsNothing(ChkPartida) Then
                            If ChkPartida.HeaderTable.Rows.Count > 0 Then gControlOrdenBAL.InsertDetPartida(DatasetOC.Tables("DET"), ChkPartida.HeaderTable.Rows(0)("NUM_DOC").ToString)
                        End If

                        'Graba en Tabla gControlOCMaestra
                        Dim gControlOrdenCompraBAL As New CLS_gControlOrdenCompra_BAL
                        Dim nInfo As New CLS_gControlOrdenCompra_Info
                        Dim ExInfo As New CLS_gControlOrdenCompra_Info
                        ' The control entry is keyed by order number and line number. It is
                        ' created only when none exists, so an existing entry keeps its current
                        ' status.
                        ExInfo = gControlOrdenCompraBAL.GetEntityObjectOCByPart(NumOCExpress, NumPartida)
                        If ExInfo Is Nothing Then
                            nInfo.NoDeOrden = NumOCExpress
                            nInfo.NoDePedido = NumPartida
                            nInfo.RFCProveedor = TextEditCveProv.Text
                            nInfo.UUID = UUID_OC
                            ' New control entries always start in the En_Captura state.
                            nInfo.Estatus = CLS_gControlOrdenCompra_Info.EstatusFactura.En_Captura
                            gControlOrdenCompraBAL.Save(nInfo)
                        End If

                        'Se agrega archivo extra al registro  
                        If Not String.IsNullOrEmpty(ButtonEditArchivo.Text) Then DocExtrasBAL.Save(DocExtraInfo)
                        ' The message and closing come only after every earlier step has finished
                        ' without an exception.
                        MessageBox.Show("Datos Guardados", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()

                    End If

                End If


            Catch ex As Exception
                ' Any failure is rethrown as a plain Exception carrying only the message. Steps
                ' that were already written before the failure remain in the database.
                Throw New Exception(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The attach button is usable only while the multiple cost-centre box is checked.
        ''' </summary>
        Private Sub CheckEditMultiple_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditMultiple.CheckedChanged
            If CheckEditMultiple.Checked Then
                BarButtonItemAdjuntar.Enabled = True
            Else
                BarButtonItemAdjuntar.Enabled = False
            End If
        End Sub

        Private Sub TextEditContrato_EditValueChanged(sender As Object, e As EventArgs) Handles TextEditContrato.EditValueChanged
            ' A non-empty contract makes the order type A, and an empty one makes it E. Each
            ' change of the text asks NewOCExpress for a new number, so typing a contract fetches
            ' one number per edit.
            If Not String.IsNullOrEmpty(TextEditContrato.Text) Then
                TextEditTipo.Text = CLS_gControlOrdenCompra_Info.TipoOrdenCompra.A.ToString
                NumOCExpress = gControlOrdenBAL.NewOCExpress(CLS_gControlOrdenCompra_Info.TipoOrdenCompra.A)
                ' The single line of the order is numbered from the order number. For example,
                ' order number N gives line number "N-1".
                NumPartida = $"{NumOCExpress}-1"
                TextEditOC.Text = NumOCExpress
            Else
                TextEditTipo.Text = CLS_gControlOrdenCompra_Info.TipoOrdenCompra.E.ToString
                NumOCExpress = gControlOrdenBAL.NewOCExpress(CLS_gControlOrdenCompra_Info.TipoOrdenCompra.E)
                NumPartida = $"{NumOCExpress}-1"
                TextEditOC.Text = NumOCExpress
            End If

        End Sub

        Private Sub ButtonEditArchivo_ButtonPressed(sender As Object, e As ButtonPressedEventArgs) Handles ButtonEditArchivo.ButtonPressed
            ' The text of the file box is replaced with whatever CargarArchivo returns.
            ButtonEditArchivo.Text = CargarArchivo()
        End Sub

        Private Sub ButtonEditArchivo_LostFocus(sender As Object, e As EventArgs) Handles ButtonEditArchivo.LostFocus
            ' Clears the hint that a click on the file box shows.
            MyBase.SetProgramMessage("")
        End Sub

        Private Sub ButtonEditArchivo_Click(sender As Object, e As EventArgs) Handles ButtonEditArchivo.Click
            ' Shows a hint that F8 uploads a file, matching the KeyDown handler below.
            MyBase.SetProgramMessage("<F8> Para subir")
        End Sub

        Private Sub ButtonEditArchivo_KeyDown(sender As Object, e As KeyEventArgs) Handles ButtonEditArchivo.KeyDown
            ' F8 gives the same file pick as the edit's button.
            If e.KeyCode = Keys.F8 Then ButtonEditArchivo.Text = CargarArchivo()
        End Sub

        Private Sub TextEditTotalIVA_EditValueChanged(sender As Object, e As EventArgs) Handles TextEditTotalIVA.EditValueChanged
            ' Totals are recomputed whenever the VAT, IEPS or discount total changes.
            Recalcular()
        End Sub

        Private Sub TextEditTotalIESP_EditValueChanged(sender As Object, e As EventArgs) Handles TextEditTotalIESP.EditValueChanged
            Recalcular()
        End Sub

        Private Sub TextEditTotalDesc_EditValueChanged(sender As Object, e As EventArgs) Handles TextEditTotalDesc.EditValueChanged
            Recalcular()
        End Sub

        Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
            Dim BALNuevo As New CLS_gControlOrdenCompra_BAL

            Dim BooksInfo As New CLS_BookInfo
            Dim BookBal As New CLS_Book

            BooksInfo = BookBal.GetBook("COM_OrdenesCompra")
        End Sub

    #Region "Control layout"
        ''' <summary>
        ''' Marks that the grid layout has already been restored, so later activations skip the
        ''' restore.
        ''' </summary>
        Private _LayoutRestored As Boolean = False

        ''' <summary>
        ''' The grid layout is restored on the first activation only. A failure shows a warning
        ''' instead of stopping the form.
        ''' </summary>
        Private Sub PurchaseOrderForm2_Activated(sender As Object, e As EventArgs) Handles Me.Activated
            Try
                If _LayoutRestored Then Return
                ' The flag is set before the restore runs, so a restore that fails is not retried
                ' on each later activation.
                _LayoutRestored = True
                ' The layout name comes from the form's Name. The closing handler uses the same
                ' call, so the layout that is saved and the one that is restored match.
                Dim LayoutName = CLS_xtraGridControl.GetLayoutName(Me.Name, Nothing)
                Dim RestoreLayout As New CLS_xtraGridControl
                RestoreLayout.RestoreDevexpressLayout(LayoutName, GridViewProd)
            Catch ex As Exception
                MessageBox.Show($"PurchaseOrderForm2_Activated: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

        ''' <summary>
        ''' The grid layout is saved on every close, including the close that follows a successful
        ''' save.
        ''' </summary>
        Private Sub PurchaseOrderForm2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            Try
                Dim LayoutName = CLS_xtraGridControl.GetLayoutName(Me.Name, Nothing)
                Dim SaveLayout As New CLS_xtraGridControl
                SaveLayout.SaveDevexpressLayout(LayoutName, GridViewProd)
            Catch ex As Exception
                ' Errors only show a warning, so a failed save of the layout does not stop the
                ' form from closing.
                MessageBox.Show($"PurchaseOrderForm2_FormClosing: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub
    #End Region

        Private Sub BarButtonItemVerXML_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemVerXML.ItemClick
            Try
                Dim _gMaestraBAL As New CLS_gMaestraBAL
                Dim _gMaestraInfo As New CLS_gMaestraInfo
                ' The XML is looked up by UUID_OC. A blank or whitespace result is turned into an
                ' error telling the user to check the UUID on the SAT portal.
                _gMaestraInfo.XML = _gMaestraBAL.GetGenericXML(UUID_OC)
                If String.IsNullOrWhiteSpace(_gMaestraInfo.XML) Then
                    Throw New Exception("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT.")
                Else
                    Dim _ViewerXML As New XmlViewForm
                    _ViewerXML.gMaestraInfo = _gMaestraInfo
                    _ViewerXML.ShowDialog()
                End If

            Catch ex As Exception
                ' Rethrows with the handler name added in front of the message.
                Throw New Exception($"BarButtonItemVerXML_ItemClick: {ex.Message}")
            End Try
        End Sub

        Private Sub BarButtonItemVerPDF_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemVerPDF.ItemClick
            ' bEnableEvents stops a second click from starting another view while one is running.
            ' The Finally restores it and the cursor on every path.
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Try
                    Dim _GMaestraBAL As New CLS_gMaestraBAL
                    Dim _gMaestraInfo As CLS_gMaestraInfo
                    Dim reporteBAL As New CLS_ReportBAL
                    _gMaestraInfo = _GMaestraBAL.GetEntityObjectsByUUID(UUID_OC)
                    If _gMaestraInfo Is Nothing Then
                        Throw New Exception("El comprobante no existe")
                    End If
                    Dim _reporteInfo As CLS_ReportInfo
                    ' A positive IdPDF means a stored PDF attachment exists and is opened.
                    ' Otherwise a report is generated from the record.
                    If _gMaestraInfo.IdPDF > 0 Then
                        Dim fileAttachInfo As New CLS_FileAttachInfo
                        Dim fileAttachBAL As New CLS_FileAttach
                        fileAttachInfo = fileAttachBAL.GetFileAttach(_gMaestraInfo.IdPDF, True)
                        If fileAttachInfo Is Nothing Then
                            Throw New Exception("No se puede obtener el archivo adjunto")
                        End If
                        ' The file is written to a Temp folder under the application folder, which
                        ' is created if missing.
                        Dim _tempPath As String = _
                            IO.Path.Combine(Application.StartupPath, "Temp")
                        If System.IO.Directory.Exists(_tempPath) = False Then
                            System.IO.Directory.CreateDirectory(_tempPath)
                        End If
                        ' The file keeps the attachment's own name, so an earlier temp file with
                        ' that name is overwritten.
                        Dim _filePdf As String = IO.Path.Combine(_tempPath, fileAttachInfo.FileName)
                        PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(_filePdf, fileAttachInfo.FileData)
                        Dim _viewPDF As New Process()
                        ' Starting a process with only a file name opens the file with the program
                        ' the shell associates with it.
                        _viewPDF.StartInfo.FileName = _filePdf
                        ' Start returns False when an already running process handles the file. In
                        ' that case there is no process to wait for, and only the fixed pauses
                        ' apply.
                        Dim _viewerStarted As Boolean = _viewPDF.Start()
                        ' Each pause blocks the UI thread for three seconds.
                        System.Threading.Thread.Sleep(3000)
                        ' When a new viewer process started, this blocks the form until it exits.
                        If _viewerStarted Then _viewPDF.WaitForExit()
                        'Para Conocer si ya terminó de mostrar el reporte
                        System.Threading.Thread.Sleep(3000)
                        Try
                            ' Deletion errors are ignored, for example when the viewer still holds
                            ' the file open.
                            IO.File.Delete(_filePdf)
                        Catch ex As Exception
                        End Try
                    Else
                        ' Payroll receipts use the GetRecibos report, and every other origin uses
                        ' GetComprobantes. The comparison trims the text and ignores case.
                        If _gMaestraInfo.Origen.Trim().Equals("Recibos de Nómina".Trim(), StringComparison.OrdinalIgnoreCase) Then
                            _reporteInfo = reporteBAL.GetReport("GetRecibos")
                        Else
                            _reporteInfo = reporteBAL.GetReport("GetComprobantes")
                        End If
                        If _reporteInfo Is Nothing Then
                            Throw New Exception("No se ha encontrado el reporte.")
                        End If
                        If (_gMaestraInfo.Origen.Trim().Equals("Recibos de Nómina".Trim(), StringComparison.OrdinalIgnoreCase)) Then
                            _reporteInfo = reporteBAL.GetReport("GetRecibos")
                        Else
                            _reporteInfo = reporteBAL.GetReport("GetComprobantes")
                        End If

                        If _reporteInfo Is Nothing Then
                            Throw New Exception("No se ha encontrado el reporte.")
                        End If
                        Dim SelectedRowsParameters As New ArrayList
                        Dim IDSelected As String = String.Empty
                        Dim _qrCodeBAL As New CLS_QRCodeBAL
                        Dim _comprobanteInfo As CLS_gComprobanteInfo
                        ' The same module type and ID are passed both to build the QR code and to
                        ' delete it, so the delete targets the row that was built.
                        Dim _tipoModulo = 98
                        Dim _gComprobanteBAL As New CLS_gComprobanteBAL
                        IDSelected = _gMaestraInfo.ID.ToString
                        _comprobanteInfo = _gComprobanteBAL.GetEntityObject(_gMaestraInfo.ID)
                        ' A QR code is built only when a voucher record exists for the ID. The
                        ' report runs either way.
                        If Not _comprobanteInfo Is Nothing Then
                            With _gMaestraInfo
                                _qrCodeBAL.BuildAndInsertQRCode(_tipoModulo, _
                                                               .ID, _
                                                               .Total, _
                                                               .TipoDeCambio, _
                                                               .Version, _
                                                               _comprobanteInfo.SelloCFD, _
                                                               .RFCEmisor, _
                                                               .RFCReceptor, _
                                                               .uuid, _
                                                               2)
                            End With
                        End If
                        ' The record ID is the only parameter passed to the report.
                        SelectedRowsParameters.Add(IDSelected)
                        Dim reportBook = New CLS_Report()
                        Try
                            reportBook.PerformReport(_reporteInfo.Id, SelectedRowsParameters, 0)
                        Finally
                            ' The QR code is deleted whether or not the report succeeds.
                            _qrCodeBAL.DeleteQRCode(_tipoModulo, IDSelected)
                        End Try
                    End If
                Catch ex As Exception
                    ' Rethrows with a handler name added in front of the message.
                    Throw New Exception($"BarButtonItemPDF_ItemClick: {ex.Message}")
                Finally
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try

            End If
        End Sub

        ''' <summary>Picks the file attached to the order (enabled while several cost centres are checked).</summary>
        Private Sub BarButtonItemAdjuntar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAdjuntar.ItemClick
            ' Uses the same file pick as the file box and replaces its text with the result.
            ButtonEditArchivo.Text = CargarArchivo()
        End Sub

    End Class
End Namespace
