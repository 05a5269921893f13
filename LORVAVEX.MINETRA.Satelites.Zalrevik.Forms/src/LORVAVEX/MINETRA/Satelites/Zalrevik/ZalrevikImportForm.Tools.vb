' Handles the ribbon buttons of the import form, each acting on the grid rows (CLS_gMaestraInfo)
' checked in TempGridCheckMarkSelection. The handlers cancel documents, check their status against
' SAT, unmark pólizas, open reports, XML, PDF and acknowledgment viewers, or pass one document to
' a session-variable store. They share the form-level flag bEnableEvents as a reentrancy guard.
' Each handler clears the flag on entry and restores it in its Finally block, so a second click
' while one runs is ignored. Persistence goes through the BAL objects held in CurrentSettings. The
' grid is refreshed afterwards by clicking the search button or search bar item from code.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports System.ServiceModel.Description
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.Helper
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer.ListObject.Utilities
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.IO
Imports System.ServiceModel
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
Partial Class ZalrevikImportForm
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Marks each checked row as cancelled and saves that state through CancelOnSatellite. Each
    ''' successful save is logged to the bitacora, and then the search is rerun so the grid shows
    ''' the new statuses. Nothing happens unless at least one row is checked and the user confirms.
    ''' </summary>
    Private Sub CancelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelBarButtonItem.ItemClick

        ' While a handler runs, bEnableEvents stays False, so repeated clicks and other guarded
        ' handlers do nothing. The Finally block below turns it back on even when an exception
        ' escapes the Try.
        If bEnableEvents Then
            bEnableEvents = Not bEnableEvents
            Cursor = Cursors.WaitCursor
            Try


                ' The IsSelectedAll test means a selection covering every row is ignored, so a
                ' single click can never cancel the whole grid.
                If Not TempGridCheckMarkSelection Is Nothing AndAlso TempGridCheckMarkSelection.SelectedCount > 0 AndAlso Not TempGridCheckMarkSelection.IsSelectedAll Then
                    If Windows.Forms.MessageBox.Show("Confirma que desea cancelar los documentos seleccionados?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                        For i As Integer = 0 To TempGridCheckMarkSelection.SelectedCount - 1
                            Dim row As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(i), CLS_gMaestraInfo)
                            If Not row Is Nothing Then
                                ' The row fields are changed before the save call, so
                                ' CancelOnSatellite receives the updated Cancelado, Informacion
                                ' and FechaCambioEstatus. If the call returns False, the in-memory
                                ' row still shows these values until the search reloads it.
                                row.Cancelado = True
                                row.Informacion = "Cancelado"
                                row.FechaCambioEstatus = Date.Now
                                If CurrentSettings.m_gMaestraBAL.CancelOnSatellite(row, CurrentSettings.FieldsMaestra) Then
                                    ' The logged file name is Serie followed by Folio plus ".xml".
                                    ' For example, Serie "A" and Folio 15 give "A15.xml".
                                    CLS_BitacoraBAL.PushBitacora("Canceladas", String.Format("{0}{1}.xml", row.Serie, row.Folio), "", 0, "Cancelada OK", row.Origen, "")
                                End If
                            End If
                        Next
                        ' The search handler is reached through PerformClick, so the flag is
                        ' switched on just for that call and then off again, leaving Finally to
                        ' restore it for good.
                        bEnableEvents = True
                        SearchSimpleButton.PerformClick()
                        bEnableEvents = False
                    End If
                End If
            Catch ex As Exception
                ' An exception stops the loop at the failing row. Rows saved before it stay
                ' cancelled, and rows after it are left untouched.
                Windows.Forms.MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Infromación", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Flips the grid view's preview section between shown and hidden on every click.
    ''' </summary>
    Private Sub ShowInformationBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowInformationBarButtonItem.ItemClick
        Dim isPreviewVisible = ImportGrid1View.OptionsView.ShowPreview
        If isPreviewVisible Then
            ImportGrid1View.OptionsView.ShowPreview = False
        Else
            ImportGrid1View.OptionsView.ShowPreview = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the group report only when the agrupación filter holds exactly one Id. With zero or
    ''' several groups chosen, the click does nothing. After the modal report closes, the check
    ''' marks are cleared and LoadActualDate is called.
    ''' </summary>
    Private Sub ReportsBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReportsBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Cursor = Cursors.WaitCursor

                If Not FormCtrL_GeneralAgrupaciones.AgrupacionIdList Is Nothing AndAlso FormCtrL_GeneralAgrupaciones.AgrupacionIdList.Count = 1 Then
                    ' The group loaded here is used without a null check. A lookup that returns
                    ' nothing raises on the next line, and the Catch handles it.
                    Dim tempAgrupacion As CLS_AgrupacionesInfo = CurrentSettings.AgrupacionesBAL.GetEntityObjects(FormCtrL_GeneralAgrupaciones.AgrupacionIdList(0))
                    Using tempGroupReportForm As New GroupReportForm
                        tempGroupReportForm.AgrupacionId = tempAgrupacion.Id
                        tempGroupReportForm.GroupName = tempAgrupacion.Nombre
                        tempGroupReportForm.ShowConfigurationButtons = False
                        tempGroupReportForm.Anio = Convert.ToInt32(AnioSpinEdit.EditValue)
                        ' SelectedIndex is zero-based, so adding one turns it into a calendar
                        ' month: index 2 becomes Mes 3.
                        tempGroupReportForm.Mes = MonthComboBoxEdit.SelectedIndex + 1
                        tempGroupReportForm.ShowDialog(Me)
                        TempGridCheckMarkSelection.ClearSelection()
                        LoadActualDate()
                    End Using
                End If

            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                SetProgramMessage("")
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Hands exactly one checked document to a CLS_SESS_VARS store keyed by SesionId, using the
    ''' StringConexionSINF connection, and then closes the form. ID, RFCEmisor, uuid and Total are
    ''' written as strings under fixed *_FIELD keys.
    ''' </summary>
    Private Sub SelectSINFBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SelectSINFBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = Not bEnableEvents
            Cursor = Cursors.WaitCursor
            Try


                If Not TempGridCheckMarkSelection Is Nothing AndAlso TempGridCheckMarkSelection.SelectedCount > 0 Then

                    If TempGridCheckMarkSelection.SelectedCount > 1 Then
                        Windows.Forms.MessageBox.Show("Solo se puede seleccionar un XML, favor de verificar.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Exit Sub inside the Try still runs the Finally block, so the flag and
                        ' cursor are restored after this warning.
                        Exit Sub
                    End If
                    ' With SesionId zero or negative, nothing is written and the form stays open;
                    ' only the search refresh below runs.
                    If SesionId > 0 Then
                        Dim tempGMaestraInfo As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(0), CLS_gMaestraInfo)
                        If Not tempGMaestraInfo Is Nothing Then

                            Dim tempClsSessVars As New CLS_SESS_VARS(SesionId.ToString)
                            tempClsSessVars.ConnectionString = StringConexionSINF
                            tempClsSessVars.putVar("ID_FIELD", tempGMaestraInfo.ID.ToString)
                            tempClsSessVars.putVar("RFCEmisor_FIELD", tempGMaestraInfo.RFCEmisor)
                            tempClsSessVars.putVar("UUID_FIELD", tempGMaestraInfo.uuid)
                            tempClsSessVars.putVar("TOTAL_FIELD", tempGMaestraInfo.Total.ToString)

                            ' Close does not leave this method, so execution continues to the
                            ' refresh below.
                            Me.Close()
                        End If

                    End If
                    bEnableEvents = True
                    SearchSimpleButton.PerformClick()
                    bEnableEvents = False

                End If

            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ExportEspiritBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportEspiritBarButtonItem.ItemClick

    End Sub

    Private Sub EmployeesEspiritBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles EmployeesEspiritBarButtonItem.ItemClick

    End Sub

    ''' <summary>
    ''' Gathers the IDs of the checked rows as strings and passes them to DesmarcarPoliza in one
    ''' call, then clears the check marks. Rows that do not cast to CLS_gMaestraInfo are skipped, so
    ''' the list may be shorter than SelectedCount. The grid is not reloaded here.
    ''' </summary>
    Private Sub UnmarkPolicyBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles UnmarkPolicyBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Cursor = Cursors.WaitCursor
                If Not TempGridCheckMarkSelection Is Nothing AndAlso TempGridCheckMarkSelection.SelectedCount > 0 Then
                    Dim IdList As New List(Of String)
                    For i As Integer = 0 To TempGridCheckMarkSelection.SelectedCount - 1
                        Dim tempObject As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(i), CLS_gMaestraInfo)
                        If Not tempObject Is Nothing Then
                            IdList.Add(tempObject.ID.ToString)
                        End If
                    Next
                    CurrentSettings.m_gMaestraBAL.DesmarcarPoliza(IdList)
                    TempGridCheckMarkSelection.ClearSelection()
                End If
            Catch ex As Exception
                ' The message carries a fixed label ahead of the exception text, so the failing
                ' action can be identified from the dialog.
                Windows.Forms.MessageBox.Show(String.Format("DesmarcarPolizaBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks SAT for the status of each checked comprobante through EstatusAnteSAT, sending the
    ''' total read from the stored XML. When the answer disagrees with the row, the local Cancelado
    ''' flag is brought in line with it. canceladosSistemas counts rows already cancelled locally
    ''' before the check. canceladosSAT counts "CANCELADO" answers, and canceladosAntesSAT counts
    ''' any other answer except "VIGENTE".
    ''' </summary>
    Private Sub ValidateVersusSATBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ValidateVersusSATBarButtonItem.ItemClick
        ' Progress is shown through the splash wait form rather than a wait cursor.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Try

            Dim canceladosSAT As Integer = 0
            Dim canceladosSistemas As Integer = 0
            Dim canceladosAntesSAT As Integer = 0

            ' Throwing here still reaches Finally, which clears the selection and reruns the
            ' search.
            If TempGridCheckMarkSelection.SelectedCount = 0 Then Throw New Exception("No se ha seleccionado ningún comprobante para validar.")
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            For i As Integer = 0 To TempGridCheckMarkSelection.SelectedCount - 1

                ' The wait form is opened on the first pass and its text updated on every pass.
                ' DoEvents lets it repaint between the blocking service calls. Clicks processed
                ' meanwhile hit handlers that see bEnableEvents False.
                If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                SplashScreenManager1.SetWaitFormDescription(String.Format("Validando {0} de {1}", (i + 1).ToString, TempGridCheckMarkSelection.SelectedCount.ToString))
                Application.DoEvents()


                Dim tmpRow As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(i), CLS_gMaestraInfo)
                If Not tmpRow Is Nothing Then
                    If tmpRow.Cancelado Then
                        canceladosSistemas += 1
                    End If


                    ' The XML is fetched by ID for each row. When it comes back null or empty, the
                    ' row is skipped and only canceladosSistemas may have counted it.
                    tmpRow.XML = CurrentSettings.m_gMaestraBAL.GetXML(tmpRow.ID)
                    If Not String.IsNullOrEmpty(tmpRow.XML) Then

                        Dim IsActive As Boolean = True


                        Dim xDoc As New XmlDocument
                        Dim DS As New DataSet

                        xDoc.LoadXml(tmpRow.XML)


                        Dim xeader As System.Xml.XmlNode
                        ' If an addenda node is found, it is detached from its parent, so the
                        ' DataSet read below only sees the remaining comprobante structure.
                        xeader = (New CLS_IoXMLBAL()).GetAddendaNode(xDoc.InnerXml)

                        Dim xreader As XmlReader
                        If xeader IsNot Nothing Then
                            ' The node is a child of this parent. 
                            Dim parent As XmlNode = xeader.ParentNode
                            Dim ownerDoc As XmlDocument = parent.OwnerDocument
                            ' Remove the node. 
                            parent.RemoveChild(xeader)
                            'remove addenda to parse

                            Dim stringWriter As New StringWriter()
                            Dim xmlTextWriter As New XmlTextWriter(stringWriter)
                            ownerDoc.WriteTo(xmlTextWriter)

                            ' When an addenda was removed, reading starts at its former parent
                            ' node rather than at the whole document, so the DataSet tables come
                            ' from that subtree.
                            xreader = New XmlNodeReader(parent)
                        Else
                            ' The node is not a child. 
                            xreader = New XmlNodeReader(xDoc)
                        End If

                        ' The counter is reset and the handler attached before ReadXml, so
                        ' Relations_CollectionChanged sees every relation that ReadXml adds while
                        ' inferring the schema.
                        DataSetCounter = 0
                        AddHandler DS.Relations.CollectionChanged, AddressOf Relations_CollectionChanged
                        DS.ReadXml(xreader)

                        ' The total is taken from the "total" column of the first row of the first
                        ' table that ReadXml built from the comprobante. A missing table or column
                        ' throws and ends the whole loop through the Catch.
                        Dim totalMontosXML As Double = Convert.ToDouble(DS.Tables(0).Rows(0).Item("total").ToString())
                        ' A uuid longer than 36 characters loses a trailing hyphen followed by one
                        ' to five digits. For example, a 36-character UUID plus "-12" is cut back
                        ' to the 36 characters. Values of 36 characters or fewer are sent
                        ' unchanged.
                        Dim formateadoUuid As String = If(tmpRow.uuid.Length > 36, Regex.Replace(tmpRow.uuid, "-[0-9]{1,5}$", ""), tmpRow.uuid)
                        Dim respuestavalidado = ComprobanteBAL.EstatusAnteSAT(tmpRow.RFCEmisor, tmpRow.RFCReceptor, totalMontosXML, formateadoUuid)
                        ' An answer other than exactly "VIGENTE" or "CANCELADO" is counted as not
                        ' found in SAT and leaves the row unchanged.
                        If respuestavalidado <> "VIGENTE" AndAlso respuestavalidado <> "CANCELADO" Then
                            canceladosAntesSAT += 1
                        End If
                        If respuestavalidado = "VIGENTE" OrElse respuestavalidado = "CANCELADO" Then

                            IsActive = respuestavalidado = "VIGENTE"
                            If Not IsActive Then canceladosSAT += 1
                            ' Cancelado equals IsActive only when the local flag disagrees with
                            ' SAT. For example, "CANCELADO" gives IsActive False, so a row with
                            ' Cancelado False matches and is flipped to cancelled. A row that
                            ' already agrees is not saved again.
                            If tmpRow.Cancelado = IsActive Then
                                tmpRow.Cancelado = Not IsActive
                                tmpRow.Informacion = If(IsActive, "Documento Válido", "Cancelado")
                                If CurrentSettings.m_gMaestraBAL.CancelOnSatellite(tmpRow, CurrentSettings.FieldsMaestra) Then
                                    SplashScreenManager1.SetWaitFormDescription(String.Format("Guardando Estatus de Factura {0} de {1}", (i + 1).ToString, TempGridCheckMarkSelection.SelectedCount.ToString))
                                    Application.DoEvents()
                                End If
                            End If
                        End If
                    End If
                Else
                    ' This Else pairs with the null check on the cast row, so the "not found" text
                    ' appears when the selected row is not a CLS_gMaestraInfo.
                    SplashScreenManager1.SetWaitFormDescription(String.Format("No se encontró Factura {0} de {1}", (i + 1).ToString, TempGridCheckMarkSelection.SelectedCount.ToString))
                    Application.DoEvents()
                End If

            Next
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()

            ' The summary is built by appending one line per String.Format call to texto, with a
            ' blank line after the not-found count.
            Dim texto As String = String.Format("El proceso de validación ha finalizado, se encontraron: {0}", Environment.NewLine)
            texto = String.Format("{0}{1} comprobantes cancelados en SAT.{2}", texto, canceladosSAT, Environment.NewLine)
            texto = String.Format("{0}{1} comprobantes cancelados en el Sistema.{2}", texto, canceladosSistemas, Environment.NewLine)
            texto = String.Format("{0}{1} comprobantes NO encontrados en el SAT.{2}{2}", texto, canceladosAntesSAT, Environment.NewLine)
            texto = String.Format("{0}Los comprobantes han sido actualizados en base a la información del SAT, de la siguiente manera: {1}", texto, Environment.NewLine)
            texto = String.Format("{0}{1} comprobantes cancelados en SAT.{2}", texto, canceladosSAT, Environment.NewLine)
            texto = String.Format("{0}{1} comprobantes cancelados en el Sistema.{2}", texto, canceladosSAT, Environment.NewLine)

            Windows.Forms.MessageBox.Show(texto, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, "Informacion ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Even after an error, the check marks are cleared and the search bar item is clicked,
            ' so the grid reloads any statuses saved before the failure.
            TempGridCheckMarkSelection.ClearSelection()
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Cursor = Cursors.Default
            ' Closes the wait form if an exception left it open.
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            SearchBarButtonItem.PerformClick()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the XML of exactly one checked row in XmlViewForm. The XML is loaded by uuid through
    ''' GetGenericXML, not by ID. Any other selection count raises the "only one" message.
    ''' </summary>
    Private Sub ViewXMLBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViewXMLBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                If Not TempGridCheckMarkSelection Is Nothing AndAlso TempGridCheckMarkSelection.SelectedCount = 1 Then
                    Using tempForm As New XmlViewForm
                        Dim row As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(0), CLS_gMaestraInfo)
                        row.XML = CurrentSettings.m_gMaestraBAL.GetGenericXML(row.uuid)
                        ' The trimmed comparison also treats whitespace-only XML as missing, so
                        ' the user gets the explanation instead of an empty viewer.
                        If String.IsNullOrEmpty(row.XML) OrElse String.Compare(row.XML.Trim, String.Empty, True) = 0 Then Throw New Exception("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT.")
                        tempForm.gMaestraInfo = row
                        tempForm.ShowDialog()

                    End Using
                Else
                    Throw New Exception("Solo debe seleccionar un xml para poder visualizarlo.")
                End If
            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                TempGridCheckMarkSelection.ClearSelection()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the PDF attached to the single checked comprobante, or offers to attach one when IdPDF
    ''' is not positive. The separate checks give a distinct message for a null selection, no row
    ''' checked, more than one checked, and a row that does not cast.
    ''' </summary>
    Private Sub ViewPDFBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViewPDFBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                If TempGridCheckMarkSelection Is Nothing Then
                    Throw New Exception("Debe seleccionar al menos un comprobante")
                End If

                If TempGridCheckMarkSelection.SelectedCount = 0 Then
                    Throw New Exception("Debe seleccionar al menos un comprobante")
                End If

                If TempGridCheckMarkSelection.SelectedCount <> 1 Then
                    Throw New Exception("Solamente se puede seleccionar un comprobante")
                End If

                Dim row As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(0), CLS_gMaestraInfo)
                If row Is Nothing Then
                    Throw New Exception("El comprobante no existe")
                End If

                If row.IdPDF > 0 Then
                    Dim infoFileAttach As New CLS_FileAttachInfo()
                    infoFileAttach = New CLS_FileAttach().GetFileAttach(row.IdPDF, True)
                    If infoFileAttach Is Nothing Then
                        Throw New Exception("No se puede obtener el archivo adjunto")
                    End If
                    ' The Temp folder sits under the process's current directory at click time and
                    ' is created on first use.
                    Dim tempDir As String = System.IO.Path.Combine(Environment.CurrentDirectory, "Temp")
                    If Not System.IO.Directory.Exists(tempDir) Then System.IO.Directory.CreateDirectory(tempDir)
                    Dim tempFileName = System.IO.Path.Combine(tempDir, infoFileAttach.FileName)
                    CLS_FileAccess.WriteFile(tempFileName, infoFileAttach.FileData)
                    ' The attachment is opened by file name, so the system's associated viewer
                    ' handles it. WaitForExit can throw when no process handle is obtained, and
                    ' the empty Catch absorbs that. The three-second pause comes before the file
                    ' is deleted, and a failed delete leaves the copy in Temp.
                    Using myprocess As New System.Diagnostics.Process()
                        myprocess.StartInfo.FileName = tempFileName
                        myprocess.Start()
                        Try
                            myprocess.WaitForExit()
                        Catch : End Try
                        System.Threading.Thread.Sleep(3000)
                    End Using
                    Try
                        System.IO.File.Delete(tempFileName)
                    Catch : End Try
                Else
                    ' The chosen file is stored as a new attachment linked to row.ID under
                    ' ProgramSec "ZalrevikPDF" and named Serie, Folio, ".pdf"; for example, "B"
                    ' and 42 give "B42.pdf". The value returned by Save becomes IdPDF and the row
                    ' is saved, so a positive value sends the next click down the viewing branch.
                    If Windows.Forms.MessageBox.Show("Este documento no tiene un PDF adjunto, ¿desea agregar uno?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                        Dim AttachOpenFileDialog As New OpenFileDialog
                        AttachOpenFileDialog.Filter = "Pdf files (*.pdf)|*.pdf"
                        AttachOpenFileDialog.RestoreDirectory = True
                        If AttachOpenFileDialog.ShowDialog() = DialogResult.OK Then
                            Dim tempAttachFileInfo As New CLS_FileAttachInfo
                            Dim tempFileAttachBAL As New CLS_FileAttach
                            tempFileAttachBAL.ConnectionString = CONFIG.SystemConnectionString
                            tempAttachFileInfo.AttachDate = Date.Today
                            tempAttachFileInfo.IdSec = row.ID
                            tempAttachFileInfo.ProgramSec = "ZalrevikPDF"
                            tempAttachFileInfo.FileName = String.Format("{0}{1}.pdf", row.Serie, row.Folio)
                            tempAttachFileInfo.FileData = System.IO.File.ReadAllBytes(AttachOpenFileDialog.FileName)
                            tempAttachFileInfo.ContentType = "PDF"
                            Dim ErrorId As Integer = tempFileAttachBAL.Save(tempAttachFileInfo)
                            row.IdPDF = ErrorId
                            CurrentSettings.m_gMaestraBAL.Save(row, Nothing, Nothing)
                        End If
                    End If
                End If

            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                TempGridCheckMarkSelection.ClearSelection()
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prints one report covering every checked row. The report is chosen from the first row's
    ''' Origen alone: "Recibos de Nómina" selects ReportNamegRecibos, and anything else selects
    ''' ReportNamegComprobante.
    ''' </summary>
    Private Sub ViewPrintFormatBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViewPrintFormatBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                If Not TempGridCheckMarkSelection Is Nothing AndAlso TempGridCheckMarkSelection.SelectedCount > 0 Then
                    Dim row As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(0), CLS_gMaestraInfo)
                    Dim tempreportBAL As New CLS_ReportBAL
                    If String.Equals(row.Origen.Trim, "Recibos de Nómina".Trim) Then
                        ReportInfo = tempreportBAL.GetReport(CurrentSettings.ReportNamegRecibos)
                    Else
                        ReportInfo = tempreportBAL.GetReport(CurrentSettings.ReportNamegComprobante)
                    End If
                    If ReportInfo Is Nothing Then Throw New Exception("No se ha encontrado el reporte.")
                    Dim _params As New ArrayList
                    Dim tstring As String = String.Empty

                    Dim tmpQrCode As New CLS_QRCodeBAL()
                    ' The QR codes for all rows are built under this one code value and removed
                    ' with the same value and ID list, so building and deleting must stay paired.
                    Dim IdCodigo As Integer = 98

                    For i As Integer = 0 To TempGridCheckMarkSelection.SelectedCount - 1
                        row = TryCast(TempGridCheckMarkSelection.GetSelectedRow(i), CLS_gMaestraInfo)
                        ' The IDs are joined with commas, so rows 10, 11 and 12 give "10,11,12".
                        ' This string is the report's single parameter and also the key list for
                        ' DeleteQRCode.
                        If String.IsNullOrEmpty(tstring) Then tstring = row.ID.ToString Else tstring = String.Format("{0},{1}", tstring, row.ID)

                        'QR CODE 
                        Dim tempInfoComprobante As CLS_gComprobanteInfo = CurrentSettings.ComprobanteBAL.GetEntityObject(row.ID)
                        ' A QR code is built only for rows that have a comprobante record. The row
                        ' values and that record's SelloCFD go into it.
                        If Not IsNothing(tempInfoComprobante) Then
                            tmpQrCode.BuildAndInsertQRCode(IdCodigo, row.ID, row.Total, row.TipoDeCambio, row.VersionCFDI,
                                                           tempInfoComprobante.SelloCFD, row.RFCEmisor, row.RFCReceptor, row.uuid, 2)
                        End If
                    Next
                    _params.Add(tstring)
                    Dim ConnectionString As String
                    ConnectionString = CONFIG.SystemConnectionString
                    ' When both username and password are empty, the report receives an empty
                    ' connection string instead of the system one.
                    If String.IsNullOrEmpty(CONFIG.Username) And String.IsNullOrEmpty(CONFIG.Password) Then
                        ConnectionString = ""
                    End If
                    Dim reportClass As New CLS_Report() With {.connectionString = ConnectionString}
                    Try
                        reportClass.PerformReport(ReportInfo.Id, _params, 0)
                    Finally
                        ' The Finally block removes the QR codes even when PerformReport throws,
                        ' so they do not remain after a failed print.
                        tmpQrCode.DeleteQRCode(IdCodigo, tstring)
                    End Try
                    TempGridCheckMarkSelection.ClearSelection()
                End If

            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the cancellation acknowledgment of exactly one checked row in XmlViewForm. The row
    ''' must be cancelled and must hold a non-empty AcuseCancelado. The acuse is placed in row.XML
    ''' because the viewer displays that property, which replaces any XML already loaded on the
    ''' in-memory row.
    ''' </summary>
    Private Sub ViewAcknowledgmentXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViewAcknowledgmentXMLBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                If Not TempGridCheckMarkSelection Is Nothing AndAlso TempGridCheckMarkSelection.SelectedCount = 1 Then
                    Using tempForm As New XmlViewForm
                        Dim row As CLS_gMaestraInfo = TryCast(TempGridCheckMarkSelection.GetSelectedRow(0), CLS_gMaestraInfo)
                        If Not row.Cancelado Then
                            Throw New Exception("Este comprobante no está cancelado")
                        End If
                        Dim acuse As String = row.AcuseCancelado
                        If String.IsNullOrEmpty(acuse) Then
                            Throw New Exception("Este comprobante no tiene Acuse de Cancelación")
                        End If
                        row.XML = acuse
                        tempForm.gMaestraInfo = row

                        tempForm.ShowDialog()
                    End Using
                Else
                    Throw New Exception("Solo debe seleccionar un xml para poder visualizarlo.")
                End If
            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                ' The check marks are cleared whether or not the viewer opened, so the next action
                ' starts from an empty selection.
                TempGridCheckMarkSelection.ClearSelection()
            End Try
        End If
    End Sub
End Class
End Namespace
