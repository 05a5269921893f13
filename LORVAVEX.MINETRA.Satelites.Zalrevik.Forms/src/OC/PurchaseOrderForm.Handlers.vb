' Supplies the event handlers and helpers behind the purchase order form, which links a stored
' electronic invoice, found by UUID, to a purchase order and line number. Load fills the header
' from the invoice record, the button editors open lookup helpers, and Save writes the link and
' then updates the order's account, expense and contract data. ValidateAmountsAndProducts compares
' the invoice's stored total and line count with the form's totals and item rows, and
' ClearControls resets the selection when the user declines a mismatch. The PDF button either
' opens a stored attachment or renders a report, and the grid layout is restored on first
' activation and saved on closing.
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.xFDC010090_DAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.xFDC010095_DAL
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA.BusinessLayer

Namespace OC
    Partial Public Class PurchaseOrderForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    #Region "Properties"
        ''' <summary>
        ''' Starts False for each form instance and is set once, so the saved grid layout is applied
        ''' at most once per form.
        ''' </summary>
        Private _LayoutRestored As Boolean = False

    #End Region

    #Region "Functions"
        ''' <summary>
        ''' Looks up the invoice by UUID and warns when its stored Total differs from the grand
        ''' total on the form, or when its Detalle count differs from the rows of the DET table; if
        ''' the user answers No, the selection is cleared.
        ''' </summary>
        Private Sub ValidateAmountsAndProducts()
            Try
                Dim message As String = String.Empty
                Dim showMessage As Boolean = False
                Dim _gMaestrainfo As New CLS_gMaestraInfo
                Dim _gMaestraBal As New CLS_gMaestraBAL
                Dim _gComprobanteInfo As New CLS_gComprobanteInfo
                Dim _gComprobanteBAL As New CLS_gComprobanteBAL
                ' Nothing is checked when no invoice matches the UUID, so the method returns
                ' without any message.
                _gMaestrainfo = _gMaestraBal.GetEntityObjectsByUUID(UUID)
                If _gMaestrainfo IsNot Nothing Then
                    _gComprobanteInfo = _gComprobanteBAL.GetEntityObject(_gMaestrainfo.ID)

                    ' An empty grand total counts as 0, while non-numeric text makes CDbl throw,
                    ' and that error is rethrown below with the method name in front.
                    Dim TotalToDouble As Double = If(String.IsNullOrEmpty(TextEditGranTotal.Text), 0, CDbl(TextEditGranTotal.Text))
                    ' Subtract is the invoice total minus the form total; for example, with a
                    ' stored 1160 and a form total of 1150 it is 10, and with a form total of 1170
                    ' it is -10.
                    Dim Subtract As Double = _gMaestrainfo.Total - TotalToDouble
                    ' Positive when the invoice has more concepts than the grid; for example, 5
                    ' Detalle items against 3 DET rows gives 2. It is 0 when there is no
                    ' comprobante or no Detalle.
                    Dim lines As Integer = If(_gComprobanteInfo IsNot Nothing AndAlso _gComprobanteInfo.Detalle IsNot Nothing, _gComprobanteInfo.Detalle.Count - DsPartidas.Tables("DET").Rows.Count, 0)

                    If _gMaestrainfo.Total <> TotalToDouble Then
                        ' The difference is shown as an absolute value, so both 10 and -10 display
                        ' as 10.
                        message = String.Format("El Monto total de OC y el XML no coinciden{0}Diferencia: {1}", vbNewLine, If(Subtract < 0, Subtract * -1, Subtract))
                        showMessage = True
                    End If

                    If _gComprobanteInfo IsNot Nothing AndAlso _gComprobanteInfo.Detalle IsNot Nothing Then
                        If _gComprobanteInfo.Detalle.Count <> DsPartidas.Tables("DET").Rows.Count Then
                            showMessage = True
                            ' Appends to any total message. When only the line count differs, the
                            ' text starts with a space and a line break.
                            message = String.Format("{0} {1}El numero de Conceptos OC y el XML no coinciden{2}Diferencia: {3}",
                                                    message,
                                                    vbNewLine,
                                                    vbNewLine,
                                                    If(lines < 0, lines * -1, lines))
                        End If
                    End If

                    If showMessage Then
                        ' Only an explicit No clears the controls; Yes keeps the selected line as
                        ' it is.
                        If MessageBox.Show(String.Format("{0}{1}¿desea seleccionar la partida aun asi?", message, vbNewLine), "Información", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            ClearControls()
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Rethrows with only the message text, so the original exception type and stack
                ' trace are lost to the caller.
                Throw New Exception(String.Format("ValidateAmountsAndProducts: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Resets every amount editor to 0 and every descriptive editor to empty, then unbinds the
        ''' product grid. The integer 0 becomes the text "0" through implicit conversion.
        ''' </summary>
        Private Sub ClearControls()
            TextEditSubtotal.Text = 0
            TextEditTotalDesc.Text = 0
            TextEditTotalIVA.Text = 0
            TextEditTipoIva.Text = ""
            TextEditMoneda.Text = ""
            TextEditTipoCambio.Text = ""
            TextEditTotalIESP.Text = 0
            TextEditTotalGen.Text = 0
            TextEditRetIVA.Text = 0
            TextEditRetISR.Text = 0
            TextEditRetFletes.Text = 0
            TextEditRetIvaArren.Text = 0
            TextEditRetISRArren.Text = 0
            TextEditGranTotal.Text = 0
            TextEditCentros.Text = ""
            TextEditFechaTimbrado.Text = ""
            ButtonEditNumPartida.Text = ""
            GridControlProd.DataSource = Nothing
        End Sub

        ''' <summary>
        ''' Reads the "E" template fields of the COM_Partidas book and hides the layout item of each
        ''' withholding field whose Hide flag is set. Fields without the flag are left as they are,
        ''' so nothing here makes an item visible again.
        ''' </summary>
        Private Sub HideControl()
            Dim _Book As New CLS_BookInfo
            Dim _BookBAL As New CLS_Book
            _Book = _BookBAL.GetBook("COM_Partidas")

            If _Book IsNot Nothing Then
                Dim Fields As CLS_Template_Field_Collection
                ' When the book is not found, no layout item is changed.
                Fields = CLS_Template_Field_Collection.getTemplateFields(_Book.TemplateId, "E")
                For Each _FieldInfo As CLS_Template_Fields In Fields
                    If _FieldInfo.FieldName = "RetIVA" Then
                        If _FieldInfo.Hide Then
                            LayoutControlItemRetIVA.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                            TextEditRetIVA.Visible = False
                        End If
                    ElseIf _FieldInfo.FieldName = "RetISR" Then
                        If _FieldInfo.Hide Then
                            LayoutControlItemRetISR.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                        End If
                    ElseIf _FieldInfo.FieldName = "RetFlete" Then
                        If _FieldInfo.Hide Then
                            LayoutControlItemRetFletes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

                        End If
                    ElseIf _FieldInfo.FieldName = "RetIVAxArren" Then
                        If _FieldInfo.Hide Then
                            TextEditRetIvaArren.Visible = False
                            LayoutControlItemRetIvaArren.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                        End If
                    ElseIf _FieldInfo.FieldName = "RetISRxArren" Then
                        If _FieldInfo.Hide Then
                            LayoutControlItemRetISRArren.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                        End If
                    End If
                Next
            End If
        End Sub
    #End Region

    #Region "Load"
        Private Sub PurchaseOrderForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
            FormNameBarStaticItem.Caption = Me.Name

            ' The header fields are filled only when both UUID and RFC have a value; the supplier
            ' name is looked up from the RFC.
            If Not String.IsNullOrWhiteSpace(UUID) AndAlso Not String.IsNullOrWhiteSpace(RFC) Then
                TextEditUUID.Text = UUID
                TextEditCveProv.Text = RFC
                TextEditProveedor.Text = gControlOrdenBAL.GetRazonSocialProveedor(RFC)
                TextEditFechaTimbrado.Text = CStr(FechaTimbrado)
            End If

            Dim gMaestraBal As New CLS_gMaestraBAL()
            Dim gMaestraInfo = New CLS_gMaestraInfo()

            ' This lookup runs even when UUID is blank, and Serie and Folio stay empty when no
            ' record matches.
            gMaestraInfo = gMaestraBal.GetEntityObjectsByUUID(UUID)

            If (gMaestraInfo IsNot Nothing) Then
                ' A missing or empty series is shown as the literal "Sin Serie".
                TextEditSerie.Text = If(String.IsNullOrEmpty(gMaestraInfo.Serie), "Sin Serie", gMaestraInfo.Serie)
                TextEditFolio.Text = gMaestraInfo.Folio
            End If
        End Sub
    #End Region

    #Region "Events"
        Private Sub TextEditContrato_ButtonPressed(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditContrato.ButtonPressed
            AyudaContratos()
        End Sub
    #End Region

        Private Sub TextEditGastos_ButtonPressed(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditGastos.ButtonPressed
            AyudaGastos()
        End Sub

        Private Sub TextEditCentros_ButtonPressed(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditCentros.ButtonPressed
            AyudaCentros()
        End Sub

        Private Sub TextEditOC_ButtonPressed(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditOC.ButtonPressed
            HelpOrdenesCompras()
        End Sub

        Private Sub ButtonEditNumPartida_ButtonPressed(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ButtonEditNumPartida.ButtonPressed
            HelpPartidas()
        End Sub

        ''' <summary>
        ''' Builds the order link from the trimmed editor texts and saves it only when FormIsValid
        ''' passes. Errors are shown in a message box rather than rethrown.
        ''' </summary>
        Private Sub BarButtonItemGuardar_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGuardar.ItemClick
            Try
                Dim gControlOrdenCompra_Info = New CLS_gControlOrdenCompra_Info()
                gControlOrdenCompra_Info.UUID = TextEditUUID.Text.Trim
                gControlOrdenCompra_Info.RFCProveedor = TextEditCveProv.Text.Trim
                gControlOrdenCompra_Info.NoDeOrden = TextEditOC.Text.Trim
                gControlOrdenCompra_Info.NoDePedido = ButtonEditNumPartida.Text.Trim

                ' The status code 2 is written on every save from this form.
                gControlOrdenCompra_Info.Estatus = 2
                gControlOrdenCompra_Info.Contrato = TextEditContrato.Text

                Dim gControlOrdenBAL = New CLS_gControlOrdenCompra_BAL()

                If FormIsValid() Then
                    ' The link record is saved first, then the order's invoice UUID, account and
                    ' expense fields are updated with the same order and line numbers, and the
                    ' contract is updated last, only when one was entered.
                    gControlOrdenBAL.Save(gControlOrdenCompra_Info)
                    gControlOrdenBAL.UpdateUUDFactAndCtaContableAndConPago(gControlOrdenCompra_Info.NoDeOrden, gControlOrdenCompra_Info.NoDePedido, gControlOrdenCompra_Info.UUID, TextEditCtaContable.Text, TextEditGastos.Text)
                    If Not String.IsNullOrEmpty(TextEditContrato.Text) Then
                        gControlOrdenBAL.UpdateContratoOC(gControlOrdenCompra_Info.NoDeOrden, TextEditContrato.Text)
                    End If

                    MessageBox.Show("Datos Guardados", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        ''' <summary>
        ''' Only the XML text is loaded into gMaestraInfo. The other properties of the object passed
        ''' to XmlViewForm keep their defaults. Unlike Save, errors here are rethrown instead
        ''' of shown.
        ''' </summary>
        Private Sub BarButtonItemVerXML_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemVerXML.ItemClick
            Try
                Dim gMaestraBal = New CLS_gMaestraBAL()
                Dim gMaestraInfo = New CLS_gMaestraInfo()

                gMaestraInfo.XML = gMaestraBal.GetGenericXML(UUID)
                ' A blank or whitespace XML is treated as missing, so the viewer never opens
                ' empty.
                If String.IsNullOrWhiteSpace(gMaestraInfo.XML) Then
                    Throw New Exception("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT.")
                End If

                Dim invoiceDetail As New XmlViewForm()
                invoiceDetail.gMaestraInfo = gMaestraInfo
                invoiceDetail.ShowDialog()
            Catch ex As Exception
                Throw New Exception(String.Format("BarButtonItemVerXML_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        Private Sub BarButtonItemPDF_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPDF.ItemClick

            ' bEnableEvents works as a re-entry guard: a second click while this handler runs does
            ' nothing, and the Finally block always sets it back, even after an error.
            If bEnableEvents = True Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    Dim gMaestraBal = New CLS_gMaestraBAL()
                    Dim gMaestraInfo As CLS_gMaestraInfo
                    Dim ReportBAL As New CLS_ReportBAL
                    ' The record is looked up by the UUID shown in the editor, not by the UUID
                    ' field that the other handlers use.
                    gMaestraInfo = gMaestraBal.GetEntityObjectsByUUID(TextEditUUID.Text)
                    If gMaestraInfo Is Nothing Then
                        Throw New Exception("El comprobante no existe")
                    End If

                    Dim ReportInfo As CLS_ReportInfo
                    ' A positive IdPDF means a stored attachment exists, and that file is opened;
                    ' otherwise a report is generated from the invoice data.
                    If gMaestraInfo.IdPDF > 0 Then
                        Dim FileAttachInfo As New CLS_FileAttachInfo
                        Dim FileAttachBAL As New CLS_FileAttach
                        FileAttachInfo = FileAttachBAL.GetFileAttach(gMaestraInfo.IdPDF, True)
                        If FileAttachInfo Is Nothing Then Throw New Exception("No se puede obtener el archivo adjunto")

                        ' The attachment is written under a Temp folder beside the executable, and
                        ' the folder is created on first use.
                        Dim Foldertemp As String = Path.Combine(Application.StartupPath, "Temp")
                        If Not Directory.Exists(Foldertemp) Then
                            Directory.CreateDirectory(Foldertemp)
                        End If
                        Dim FilePath As String = Path.Combine(Foldertemp, FileAttachInfo.FileName)

                        PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(FilePath, FileAttachInfo.FileData)

                        Dim _Process As New Process()
                        _Process.StartInfo.FileName = FilePath
                        ' Start opens the file with its associated program. It returns False when
                        ' no new process is started, and in that case there is no process to wait
                        ' for.
                        Dim _viewerStarted As Boolean = _Process.Start()

                        ' Both pauses and WaitForExit run on the UI thread, so the form stays
                        ' unresponsive until the viewer closes and about six more seconds pass.
                        System.Threading.Thread.Sleep(3000) ' tiempo de delay para permitir que abra el pdf
                        If _viewerStarted Then _Process.WaitForExit()
                        System.Threading.Thread.Sleep(3000)
                        ' The delete is best effort: a file still locked by the viewer is left
                        ' behind and the error is ignored.
                        Try
                            File.Delete(FilePath)
                        Catch

                        End Try

                    Else

                        ' Both strings are trimmed and compared without regard to case, so a
                        ' padded or differently cased payroll origin still selects the GetRecibos
                        ' report.
                        If String.Equals(gMaestraInfo.Origen.Trim(), "Recibos de Nómina".Trim(), StringComparison.OrdinalIgnoreCase) Then
                            ReportInfo = ReportBAL.GetReport("GetRecibos")
                        Else
                            ReportInfo = ReportBAL.GetReport("GetComprobantes")
                        End If

                        If ReportInfo Is Nothing Then
                            Throw New Exception("No se ha encontrado el reporte.")
                        End If

                        Dim Params As New ArrayList
                        Dim IdText As String = String.Empty
                        Dim CFDIQRbal As New CLS_QRCodeBAL
                        ' The same object id is used to insert the QR code and to delete it
                        ' afterwards, so the two calls match the same entry.
                        Dim ObjectIDQR As Integer = 98

                        Dim gComprobanteBAL = New CLS_gComprobanteBAL()
                        Dim gComprobanteInfo As CLS_gComprobanteInfo

                        IdText = gMaestraInfo.ID.ToString
                        gComprobanteInfo = gComprobanteBAL.GetEntityObject(gMaestraInfo.ID)
                        ' A QR code is built only when the comprobante detail exists; it uses that
                        ' detail's SelloCFD along with the totals, RFCs and UUID of the main
                        ' record.
                        If gComprobanteInfo IsNot Nothing Then
                            With gMaestraInfo
                                CFDIQRbal.BuildAndInsertQRCode(ObjectIDQR, _
                                                               .ID, _
                                                               .Total, _
                                                               .TipoDeCambio, _
                                                               .Version, _
                                                               gComprobanteInfo.SelloCFD, _
                                                               .RFCEmisor, _
                                                               .RFCReceptor, _
                                                               .uuid, _
                                                               2)
                            End With
                        End If

                        ' The report takes a single parameter, the invoice ID as text.
                        Params.Add(IdText)
                        Dim report As New CLS_Report
                        Try
                            report.PerformReport(ReportInfo.Id, Params, 0)
                        Finally
                            ' The QR entry is removed even when the report fails. The delete still
                            ' runs when no QR was inserted.
                            CFDIQRbal.DeleteQRCode(ObjectIDQR, IdText)
                        End Try
                    End If

                Catch ex As Exception
                    Throw New Exception(String.Format("BarButtonItemPDF_ItemClick: {0}", ex.Message))
                Finally
                    bEnableEvents = True
                    Cursor = Cursors.Default
                End Try
            End If
        End Sub

        Private Sub PurchaseOrderForm_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
            Try
                ' Activated fires every time the form regains focus, but the grid layout is
                ' restored only on the first activation. It is saved in FormClosing.
                If _LayoutRestored Then Return
                ' The flag is set before the restore, so a restore that fails is not tried again
                ' on later activations.
                _LayoutRestored = True
                ' The layout key comes from the form name, the same key FormClosing uses to save,
                ' so a restore reads what the last close wrote.
                Dim LayoutName As String = CLS_xtraGridControl.GetLayoutName(Name, Nothing)
                With New CLS_xtraGridControl
                    .RestoreDevexpressLayout(LayoutName, GridViewProd)
                End With
            Catch ex As Exception
                MessageBox.Show(String.Format("PurchaseOrderForm_Activated: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        ''' <summary>
        ''' Saves the product grid layout under the form name key. A failure is shown to the user
        ''' but does not cancel the close.
        ''' </summary>
        Private Sub PurchaseOrderForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            Try
                Dim LayoutName As String = CLS_xtraGridControl.GetLayoutName(Name, Nothing)
                With New CLS_xtraGridControl
                    .SaveDevexpressLayout(LayoutName, GridViewProd)
                End With
            Catch ex As Exception
                MessageBox.Show(String.Format("PurchaseOrderForm_FormClosing: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

    End Class
End Namespace
