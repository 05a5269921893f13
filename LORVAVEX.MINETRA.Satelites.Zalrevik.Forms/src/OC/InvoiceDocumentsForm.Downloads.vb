' Handles the ribbon buttons of the invoice grid that act on checked rows: opening a prorrateo
' attachment from a temp copy, saving invoice XML, PDF or cancellation acuse files, and launching
' the prepoliza view. Each handler is gated by the shared bEnableEvents flag and reads rows from
' TempGridCheckBoxRowSelection. Most handlers build their connection string from the project key
' of the first checked row, and every business-layer object in that run uses it. The three bulk
' downloads follow one pattern: check that all rows share one Empresa, ask for a folder, write one
' file per row, and report progress and outcome through Callback.FireEvent.
Imports DevExpress.Data
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.IO
Imports System.Text.RegularExpressions

Namespace OC

    Partial Public Class InvoiceDocumentsForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Declarations"

#End Region


        ''' <summary>
        ''' Opens the prorrateo document of the first checked row. It finds the document through the
        ''' purchase order and line stored on the row, copies its bytes to a temp file, and starts
        ''' that file.
        ''' </summary>
        Private Sub ShowDocProrrateoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowDocProrrateoBarButtonItem.ItemClick
            ' bEnableEvents is a re-entrancy guard. It is cleared while the handler runs and
            ' restored in Finally, so a second click during the work does nothing.
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    ' ValidateRowSelected must pass before GetSelectedHandler(0) is used, because
                    ' every value below comes from the first checked handle.
                    If Not Me.ValidateRowSelected() Then
                        Exit Sub
                    End If
                    ' The Prorrateo cell is cast straight to Boolean. A False value skips all
                    ' lookups and only shows the "no document" notice.
                    Dim helpProrrateo As Boolean = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.ProrrateoGridColumn), Boolean)
                    If helpProrrateo = True Then
                        Dim projectKey As String = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.ProjectKeyGridColumn), String)
                        Dim ordenCompra As String = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.OrdenCompraGridColumn), String)
                        Dim partida As String = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.PartidaGridColumn), String)
                        ' The project key picks the database. The attachment, book and
                        ' extra-documents objects below all receive this connection string.
                        Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)
                        Dim fileFieldAttachmentBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_FileFieldAttachmentBAL() With {.ConnectionString = connectionString}
                        Dim bookinfo As New CLS_BookInfo()
                        Dim bookBal As New CLS_Book() With {.ConnectionString = connectionString}
                        ' The Id of the book named "COM_DocumentosExtras" is the first key,
                        ' together with "D", the detail Id and the field "Archivo", that
                        ' GetFileName and GetFileData use to find the stored file.
                        bookinfo = bookBal.GetBook("COM_DocumentosExtras")

                        Dim docExtrasBal As New CLS_DocumentosExtrasBAL() With {.ConnectionString = connectionString}
                        ' Looks up the extra document by purchase order and line. If this returns
                        ' Nothing or has no Detalle rows, the handler ends with no message.
                        Dim info As CLS_DocumentosExtrasInfo = docExtrasBal.GetFileByOCByPartida(ordenCompra, partida)
                        Dim fileFolder As String = ""

                        ' A 14-digit year-to-second timestamp is put before the stored file name.
                        ' Openings in different seconds therefore get different temp files, while
                        ' two in the same second reuse the same path.
                        Dim UniqueFileName As String = Format(Now, "yyyyMMddHHmmss")

                        If Not info Is Nothing AndAlso Not info.Detalle Is Nothing AndAlso info.Detalle.Count > 0 Then
                            Dim pro As New Process()
                            ' Only the first detail entry is opened, even when the order line has
                            ' several.
                            Dim id As Integer = info.Detalle(0).Id
                            Dim Filename As String = fileFieldAttachmentBal.GetFileName(bookinfo.Id, "D", id, "Archivo")

                            If Not String.IsNullOrEmpty(Filename) Then
                                ' The temp folder sits under the application's startup path and is
                                ' created on first use. The copies written here are not removed by
                                ' this handler.
                                fileFolder = Application.StartupPath + "\Temp\"
                                Dim di As New DirectoryInfo(fileFolder)
                                If Not di.Exists Then
                                    di.Create()
                                End If

                                ' Plain concatenation works because fileFolder already ends with a
                                ' backslash. For example, "...\Temp\" followed by the timestamp
                                ' and "doc.pdf" gives one flat path.
                                Dim tempFilePath As String = fileFolder + UniqueFileName + Filename

                                Try
                                    Dim data As Byte() = fileFieldAttachmentBal.GetFileData(bookinfo.Id, "D", id, "Archivo")
                                    ' Null data means no file is written and no process starts,
                                    ' with no message to the user.
                                    If Not data Is Nothing Then
                                        CLS_FileAccess.WriteFile(tempFilePath, data)
                                        ' The started process gets the document path itself as its
                                        ' file, so the program associated with its extension opens
                                        ' it, with the Temp folder as working directory.
                                        Dim psi = New ProcessStartInfo(tempFilePath)
                                        psi.WorkingDirectory = fileFolder
                                        pro.StartInfo = psi
                                        pro.Start()
                                    End If
                                Catch ex As Exception
                                    ' Failures while writing or starting the file are shown as the
                                    ' raw message. Failures anywhere else reach the outer catch,
                                    ' which adds the handler name.
                                    MessageBox.Show(ex.Message)
                                End Try
                            End If
                        End If

                    Else
                        MessageBox.Show("El registro seleccionado no tiene documento de prorrateo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                    End If

                Catch ex As Exception
                    MessageBox.Show(String.Format("ShowDocProrrateoBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    ' Restores the guard on every path, including the early Exit Sub when no row
                    ' is selected.
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Saves the stored XML of each checked invoice into a folder the user picks, naming each
        ''' file with the configured export name format.
        ''' </summary>
        Private Sub DownloadXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadXMLBarButtonItem.ItemClick
            If bEnableEvents Then
                bEnableEvents = False

                Try
                    Cursor = Cursors.WaitCursor

                    Dim errorInfo As String = String.Empty
                    ' Exit Sub inside the Try still runs Finally, so an empty selection also
                    ' clears the selection and fires FINISHED.
                    If TempGridCheckBoxRowSelection Is Nothing OrElse Not TempGridCheckBoxRowSelection.SelectedCount > 0 Then
                        MessageBox.Show("Debe seleccionar al menos un comprobante", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    Else
                        ' StepCustom "SHOWSPLASH" shows the wait splash with these texts. "ERROR"
                        ' and "FINISHED" are fired later from Catch and Finally.
                        Callback.FireEvent(New CLS_BackgroundResponseInfo() With {
                            .StepCustom = "SHOWSPLASH",
                            .MssgGral = "Por favor, espere un momento...",
                            .MssgDet = "Descargando XML..."
                    })

                    End If

                    ' The first row sets empresa, and every row is compared to it ignoring case.
                    ' For example, "a1" then "A1" passes, but "a1" then "b2" aborts before the
                    ' folder dialog. The connection string still comes from the first row's
                    ' project key alone.
                    Dim empresa As String = String.Empty
                    For idx = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                        Dim dr As DataRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(idx), DataRowView)?.Row

                        If String.IsNullOrEmpty(empresa) Then
                            empresa = If(IsDBNull(dr), String.Empty, dr("Empresa").ToString())
                        End If

                        If Not empresa.Equals(dr("Empresa").ToString(), StringComparison.OrdinalIgnoreCase) Then
                            MessageBox.Show("Debe seleccionar comprobantes de la misma empresa.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If
                    Next

                    Dim dirExport As String = String.Empty
                    Dim fldFolderBrowser As New FolderBrowserDialog
                    ' The dialog result is not read. Cancel leaves SelectedPath empty, which ends
                    ' the handler below.
                    fldFolderBrowser.ShowDialog()
                    dirExport = fldFolderBrowser.SelectedPath

                    If String.IsNullOrEmpty(dirExport) Then
                        Exit Sub
                    End If

                    Dim projectKey As String = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn), String)
                    Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)
                    Dim gMaestraBAL As New Core.BusinessLayer.CLS_gMaestraBAL() With {.ConnectionString = connectionString}

                    ' The general configuration is read with no connection string set. Its
                    ' ExportNameFormat shapes every output file name.
                    Dim generalConfigBal As New Core.BusinessLayer.CLS_GeneralConfigBAL
                    Dim confInfo As Core.EntityObjects.CLS_GeneralConfigInfo = generalConfigBal.GetGeneralConfig()

                    For idx = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                        Dim relatedRow As DataRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(idx), DataRowView).Row
                        ' Rows that GetEntityObjects maps to Nothing are skipped with no message.
                        Dim maestraInfo As Core.EntityObjects.CLS_gMaestraInfo = gMaestraBAL.GetEntityObjects(relatedRow)

                        If maestraInfo IsNot Nothing Then
                            Try
                                ' The counter idx starts at zero here, so the splash text for the
                                ' first of three rows reads "0 de 3".
                                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {
                                    .StepCustom = "SHOWSPLASH",
                                    .MssgGral = $"Descargando [{idx} de {TempGridCheckBoxRowSelection.SelectedCount}]",
                                    .MssgDet = $"Descargando [{maestraInfo.uuid}] ..."
                            })

                                Dim myXML As String = gMaestraBAL.GetGenericXML(maestraInfo.uuid)
                                ' Files are named by GetMaestraOutputFileName, so two rows that
                                ' produce the same name write to one file and the later row wins.
                                Using sw As New StreamWriter(Path.Combine(dirExport, $"{gMaestraBAL.GetMaestraOutputFileName(maestraInfo, confInfo.ExportNameFormat)}.xml"))
                                    sw.Write(myXML)
                                    sw.Close()
                                End Using

                            Catch exInner As Exception
                                ' The per-row catch lets the loop go on to the next invoice.
                                ' errorInfo is overwritten each time, so only the latest failing
                                ' UUID is reported.
                                errorInfo = $"La factura con UUID [{maestraInfo.uuid}] no contiene XML. Algunas veces el SAT no devuelve el XML de las facturas. Favor de revisar en el portal de contribuyente del SAT. {exInner.Message} {exInner.StackTrace}"
                            End Try
                        End If
                    Next

                    If String.IsNullOrEmpty(errorInfo) Then
                        MessageBox.Show("Archivos descargados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Else
                        ' Throwing sends the collected message through the outer catch, so it is
                        ' shown as an ERROR event instead of a message box.
                        Throw (New Exception(errorInfo))
                    End If

                Catch ex As Exception
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {
                        .StepCustom = "ERROR",
                        .MssgError = $"DownloadXMLBarButtonItem_ItemClick:{ex.Message}"
                    })
                Finally
                    ' Clearing the selection here means every run, successful or not, leaves no
                    ' rows checked.
                    TempGridCheckBoxRowSelection.ClearSelection()

                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {
                        .StepCustom = "FINISHED"
                    })
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Writes one PDF per checked invoice. It copies the stored PDF attachment when the invoice
        ''' has one, and otherwise renders a Crystal report, either the payroll or the general
        ''' layout, for that single invoice.
        ''' </summary>
        Private Sub DownloadPDFBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadPDFBarButtonItem.ItemClick
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    Cursor = Cursors.WaitCursor
                    Dim errorInfo As String = String.Empty

                    If TempGridCheckBoxRowSelection Is Nothing OrElse Not TempGridCheckBoxRowSelection.SelectedCount > 0 Then
                        MessageBox.Show("Debe seleccionar al menos un comprobante", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    Else
                        Callback.FireEvent(New CLS_BackgroundResponseInfo() With {
                            .StepCustom = "SHOWSPLASH",
                            .MssgGral = "Por favor, espere un momento...",
                            .MssgDet = "Descargando PDF..."
                    })

                    End If

                    Dim empresa As String = String.Empty
                    For idx = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                        Dim dr As DataRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(idx), System.Data.DataRowView)?.Row

                        If String.IsNullOrEmpty(empresa) Then
                            empresa = If(IsDBNull(dr), String.Empty, dr("Empresa").ToString())
                        End If

                        If Not empresa.Equals(dr("Empresa").ToString(), StringComparison.OrdinalIgnoreCase) Then
                            MessageBox.Show("Debe seleccionar comprobantes de la misma empresa.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If
                    Next

                    Dim dirExport As String = String.Empty
                    Dim fldFolderBrowser As New FolderBrowserDialog
                    fldFolderBrowser.ShowDialog()
                    dirExport = fldFolderBrowser.SelectedPath

                    If String.IsNullOrEmpty(dirExport) Then
                        Exit Sub
                    End If

                    Dim projectKey As String = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), ProjectKeyGridColumn), String)
                    Dim connectionString As String = OCMultiempresaBAL.GetProjectConnectionString(projectKey)

                    Dim repBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL() With {.ConnectionString = connectionString}

                    ' Both report definitions are looked up by name, and their .rpt files are
                    ' resolved under the RPT folder of the startup path. Both are loaded once
                    ' before the loop and reused for every row.
                    Dim paramsRep As CLS_ReportInfo = repBal.GetReport("GetComprobantes")

                    Dim paramsRec As CLS_ReportInfo = repBal.GetReport("GetRecibos")

                    Dim RepFileNameRecibos As String = repBal.GetRPTFilePath(System.IO.Path.Combine(Application.StartupPath, "RPT"), paramsRec.Id)

                    Dim RepFileNameComprobantes As String = repBal.GetRPTFilePath(System.IO.Path.Combine(Application.StartupPath, "RPT"), paramsRep.Id)

                    Dim nominaReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = CLS_Report.LoadRPT(RepFileNameRecibos, Nothing, connectionString)

                    Dim comprobanteReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = CLS_Report.LoadRPT(RepFileNameComprobantes, Nothing, connectionString)

                    ' This fixed value is passed unchanged as the first argument of both
                    ' BuildAndInsertQRCode and DeleteQRCode.
                    Dim emPresaRfc As Integer = 98

                    Dim gMaestraBal As New Core.BusinessLayer.CLS_gMaestraBAL() With {.ConnectionString = connectionString}

                    Dim gComprobanteBal As New Core.BusinessLayer.CLS_gComprobanteBAL() With {.ConnectionString = connectionString}

                    Dim generalConfigBal As New Core.BusinessLayer.CLS_GeneralConfigBAL
                    Dim confInfo As Core.EntityObjects.CLS_GeneralConfigInfo = generalConfigBal.GetGeneralConfig()

                    For idx = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                        ' Progress here counts from one, so the first of three rows shows "1 de
                        ' 3".
                        Callback.FireEvent(New CLS_BackgroundResponseInfo() With {
                            .StepCustom = "SHOWSPLASH",
                            .MssgGral = "Por favor, espere un momento...",
                            .MssgDet = $"{idx + 1} de {TempGridCheckBoxRowSelection.SelectedCount}"
                        })

                        Dim relatedRow As System.Data.DataRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(idx), System.Data.DataRowView).Row
                        Dim maestraInfo As Core.EntityObjects.CLS_gMaestraInfo = gMaestraBal.GetEntityObjects(relatedRow)

                        Dim fileOutputName As String = $"{gMaestraBal.GetMaestraOutputFileName(maestraInfo, confInfo.ExportNameFormat)}.PDF"

                        Dim fileOutput As String = Path.Combine(dirExport, fileOutputName)

                        Dim Qr As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_QRCodeBAL() With {.ConnectionString = connectionString}
                        Dim cfdiDetInfo As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_gComprobanteInfo
                        cfdiDetInfo = gComprobanteBal.GetEntityObject(maestraInfo.ID)

                        cfdiDetInfo = gComprobanteBal.GetEntityObject(maestraInfo.ID)

                        ' The QR record is built only when comprobante detail exists for the
                        ' invoice, because it needs SelloCFD from that detail.
                        If cfdiDetInfo IsNot Nothing Then
                            Qr.BuildAndInsertQRCode(emPresaRfc, maestraInfo.ID, maestraInfo.Total, maestraInfo.TipoDeCambio, maestraInfo.VersionCFDI, cfdiDetInfo.SelloCFD, maestraInfo.RFCEmisor, maestraInfo.RFCReceptor, maestraInfo.uuid)
                        End If
                        ' A positive IdPDF means a stored PDF exists and is copied as is. Zero or
                        ' less sends the row to the report branch.
                        If maestraInfo.IdPDF > 0 Then
                            Dim PdfByteInfo As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo()
                            Dim PdfBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_FileAttach() With {.ConnectionString = connectionString}
                            PdfByteInfo = PdfBal.GetFileAttach(maestraInfo.IdPDF)
                            If PdfByteInfo IsNot Nothing Then
                                ' An attachment with Id 0 or less writes nothing, and nothing is
                                ' recorded in errorInfo for that row.
                                If PdfByteInfo.Id > 0 Then
                                    CLS_FileAccess.WriteFile(fileOutput, PdfByteInfo.FileData)
                                    Core.BusinessLayer.CLS_BitacoraBAL.PushBitacora("Descargas de PDF", $"{maestraInfo.Serie}{maestraInfo.Folio}.xml", "", 0, "Descarga OK", maestraInfo.TipoComprobante, "")
                                End If
                            End If
                        Else
                            Dim myRpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing
                            Try
                                ' The match is exact and case-sensitive after trimming. An Origen
                                ' of "Recibos de Nómina" uses the payroll report, and any other
                                ' value uses the comprobante report.
                                If String.Equals(maestraInfo.Origen.Trim, "Recibos de Nómina".Trim) Then
                                    myRpt = nominaReport
                                Else
                                    myRpt = comprobanteReport
                                End If
                                ' Each export reuses the loaded report with a single ID in
                                ' @gMaestraIds, so the PDF holds only this invoice.
                                myRpt.SetParameterValue("@gMaestraIds", maestraInfo.ID.ToString())
                                myRpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, fileOutput)
                            Finally
                                ' The QR record inserted above is removed once the report branch has
                                ' run, also when the export throws.
                                Qr.DeleteQRCode(emPresaRfc, maestraInfo.ID)
                            End Try
                        End If

                        ' Closes any wait form after each row, so the splash fired at the top of
                        ' the next iteration starts fresh.
                        If SplashScreenManager.IsSplashFormVisible Then SplashScreenManager.CloseWaitForm()
                    Next

                    ' The reports are closed and disposed only after the loop completes. An
                    ' exception in any row jumps to Catch, and files already written for earlier
                    ' rows stay in the folder.
                    If nominaReport IsNot Nothing Then
                        nominaReport.Close()
                        CType(nominaReport, System.ComponentModel.Component).Dispose()
                        nominaReport = Nothing
                    End If

                    If comprobanteReport IsNot Nothing Then
                        comprobanteReport.Close()
                        CType(comprobanteReport, System.ComponentModel.Component).Dispose()
                        comprobanteReport = Nothing
                    End If

                    ' errorInfo is not assigned anywhere in this handler, so reaching this point
                    ' shows the success message.
                    If String.IsNullOrEmpty(errorInfo) Then
                        MessageBox.Show("Archivos descargados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(errorInfo, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                Catch ex As Exception
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("DownloadPDFBarButtonItem_ItemClick: {0}", ex.Message)})
                Finally
                    TempGridCheckBoxRowSelection.ClearSelection()

                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Saves the cancellation acuse of each checked invoice as an XML file in a chosen folder,
        ''' with whitespace between tags removed.
        ''' </summary>
        Private Sub DownloadAcuseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadAcuseBarButtonItem.ItemClick

            If bEnableEvents Then
                bEnableEvents = False
                Try
                    Cursor = Cursors.WaitCursor
                    Dim ErrorMSG As String = String.Empty
                    ' The splash is shown before the selection check. An empty selection skips all
                    ' the work silently, and Finally then fires FINISHED.
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {
                            .StepCustom = "SHOWSPLASH",
                            .MssgGral = "Por favor, espere un momento...",
                            .MssgDet = "Descargando Acuse..."
                    })

                    If TempGridCheckBoxRowSelection IsNot Nothing AndAlso TempGridCheckBoxRowSelection.SelectedCount > 0 Then

                        Dim empresa As String = String.Empty
                        For idx = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                            Dim dr As DataRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(idx), DataRowView)?.Row

                            If String.IsNullOrEmpty(empresa) Then
                                empresa = If(IsDBNull(dr), String.Empty, dr("Empresa").ToString())
                            End If

                            If Not empresa.Equals(dr("Empresa").ToString(), StringComparison.OrdinalIgnoreCase) Then
                                MessageBox.Show("Debe seleccionar comprobantes de la misma empresa.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                Exit Sub
                            End If
                        Next

                        Dim dirExport As String = ""
                        Dim fldFolderBrowser As New FolderBrowserDialog
                        fldFolderBrowser.ShowDialog()
                        dirExport = fldFolderBrowser.SelectedPath
                        If Not String.IsNullOrEmpty(dirExport) Then

                            ' Unlike the other handlers, no project key is read and gMaestraBal
                            ' gets no connection string.
                            Dim gMaestraBal As New Core.BusinessLayer.CLS_gMaestraBAL
                            Dim generalConfigBal As New Core.BusinessLayer.CLS_GeneralConfigBAL
                            Dim confInfo As Core.EntityObjects.CLS_GeneralConfigInfo = generalConfigBal.GetGeneralConfig()


                            For idx = 0 To TempGridCheckBoxRowSelection.SelectedCount - 1
                                Dim relatedRow As DataRow = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(idx), DataRowView).Row
                                Dim maestraInfo As Core.EntityObjects.CLS_gMaestraInfo = gMaestraBal.GetEntityObjects(relatedRow)

                                If maestraInfo IsNot Nothing Then
                                    Try

                                        ' The cancellation receipt is written in place of the
                                        ' invoice XML; an empty AcuseCancelado is made Nothing, so
                                        ' Trim throws and the invoice is reported as having no receipt.
                                        maestraInfo.XML = If(maestraInfo.AcuseCancelado = "", Nothing, maestraInfo.AcuseCancelado)
                                        Dim str As String = maestraInfo.XML.Trim()
                                        ' Collapses whitespace between tags only. For example,
                                        ' "<a>" followed by a newline, spaces and "<b/>" becomes
                                        ' "<a><b/>", while text inside elements keeps its spacing.
                                        str = Regex.Replace(str, ">\s+<", "><", RegexOptions.None)
                                        Using sw As StreamWriter = New StreamWriter(Path.Combine(dirExport, $"{gMaestraBal.GetMaestraOutputFileName(maestraInfo, confInfo.ExportNameFormat)}.xml"))
                                            sw.Write(str)
                                            sw.Close()
                                        End Using

                                        ' The log entry names the file as Serie and Folio joined
                                        ' by a hyphen, and uses Origen as its type.
                                        Core.BusinessLayer.CLS_BitacoraBAL.PushBitacora("Descargas de XML", $"{maestraInfo.Serie}-{maestraInfo.Folio}.xml", "", 0, "Descarga OK", maestraInfo.Origen, "")

                                    Catch exInner As Exception
                                        ' The caught exception's text is dropped. Each failure
                                        ' replaces ErrorMSG, so only the last invoice without an
                                        ' acuse is named.
                                        ErrorMSG = $"La factura con UUID [{maestraInfo.uuid}] no contiene Acuse de Cancelación"
                                    End Try
                                End If
                            Next

                            ' Here the outcome is shown in a message box, not routed through the
                            ' ERROR event as in the XML handler.
                            If String.IsNullOrEmpty(ErrorMSG) Then
                                MessageBox.Show("Archivos descargados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show(ErrorMSG, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If

                Catch ex As Exception
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("DownloadAcuseBarButtonItem_ItemClick: {0}", ex.Message)})
                Finally
                    TempGridCheckBoxRowSelection.ClearSelection()
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})

                End Try
            End If
        End Sub

        ''' <summary>
        ''' Gathers the credentials and the first checked row's identifiers, then passes them to
        ''' ShowPrepoliza on a new thread that Callback.RunMethod runs.
        ''' </summary>
        Private Sub PrepolizaBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrepolizaBarButtonItem.ItemClick
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    If Not Me.ValidateRowSelected() Then
                        Exit Sub
                    End If
                    Dim User As String = gUsuario.Login
                    Dim Password As String = gUsuario.Password
                    ' UUID is read from the DataRowView by the column's FieldName, while the other
                    ' values are read from the grid by row handle.
                    Dim UUID As String = TryCast(TempGridCheckBoxRowSelection.GetSelectedRow(0), System.Data.DataRowView).Item(Me.UUIDGridColumn.FieldName)

                    Dim ProjectId As String = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.ProjectIdGridColumn), String)
                    Dim ProjectKey As String = CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.ProjectKeyGridColumn), String)
                    Dim SessionId As Integer = SessionBal.getSessionId()
                    ' A DBNull FolioPoliza becomes 0, and any other value is cast to Integer.
                    Dim FolioPoliza As Integer = If(IsDBNull(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.FolioPolizaGridColumn)), 0, CType(FacturasGridView.GetRowCellValue(TempGridCheckBoxRowSelection.GetSelectedHandler(0), Me.FolioPolizaGridColumn), Integer))
                    ' Every argument is copied into a local first, so the thread receives fixed
                    ' values and does not read the grid or selection itself.
                    Callback.RunMethod(New Threading.Thread(Sub() ShowPrepoliza(User, Password, UUID, ProjectId, ProjectKey, SessionId, FolioPoliza, 0)))
                Catch ex As Exception
                    ' This catch covers only reading the values and handing off the thread. Errors
                    ' inside ShowPrepoliza are not caught here.
                    MessageBox.Show(String.Format("PrepolizaBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End Sub


    End Class
End Namespace
