' Drives the query side of the CFDI import form. On load it prepares the wait form, permissions,
' button visibility, the current date and any missing default grid layout files. The Search button
' fetches the chosen month's comprobantes, the optional tax tables and the monthly summary into
' the pivot control. The ribbon handlers then work on the rows checked in
' TempGridCheckMarksSelection: view the XML or the cancellation acknowledgement, open or attach a
' PDF, print a report with a temporary QR code, or change the grouping. The load, search and
' selection handlers share the bEnableEvents flag: each runs only while it is set, clears it
' during the work and restores it in Finally, so clicks and events raised meanwhile are ignored.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports DevExpress.XtraTreeList.Nodes
Imports LORVAVEX.MINETRA.WinForms.Common

Partial Public Class CfdiImportForm
    Inherits WinForms.eBookGeneralRibbonForm

#Region "Propierties"

#End Region

    ''' <summary>
    ''' Form initialization. The whole body is wrapped in the bEnableEvents guard, so it does
    ''' nothing if the flag is already cleared when the form loads.
    ''' </summary>
    Private Sub xGDC100011_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Clearing the flag first keeps handlers raised by LoadActualDate or by control changes
        ' below from running their own logic during the load.
        If bEnableEvents Then
            bEnableEvents = False
            Try
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If

                ' The shared business object created here is the one the search handler uses for
                ' its tax queries; the view handlers replace it with a fresh instance.
                m_gMaestraBAL = New CLS_gMaestraBAL

                ' The SINF button is shown only for a positive session id; otherwise it keeps its
                ' designer visibility.
                If SessionId > 0 Then
                    SeleccionarSINFBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If

                Me.LoadUserPermissions()
                Me.ActDesButtons()
                ' Both Espirit buttons start hidden; the search handler shows the workers button
                ' again when the general config enables ImportarEspirit.
                ExportarEspiritbarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                TrabajadoresEspiritbarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                Me.SetProgramMessage("Cargando información")

                SplashScreenManager1.SetWaitFormDescription("Cargando información...")

                FormNameBarStaticItem.Caption = Me.Name

                ' lPrimera is True only while LoadActualDate runs and False afterwards, so the
                ' search handler's lPrimera test sees False once loading has finished.
                lPrimera = True
                LoadActualDate()
                lPrimera = False

                ' Each layout file is written only when it does not exist yet, so a layout the
                ' user already saved is never overwritten. Clientes and Proveedores both take a
                ' snapshot of the current ImportGrid1View layout.
                Dim lObjetoLayout As New WinForms.Common.Classes.CLS_xtraGridControl
                ' Layout errors are handled by this inner Try: only the message is shown and
                ' loading still reaches the Finally below, while other load errors also show the
                ' stack trace.
                Try
                    If Not File.Exists(String.Format("{0}", GetPathFileLayout("Clientes"))) Then
                        lObjetoLayout.SaveDevexpressLayout(GetNameLayout("Clientes"), ImportGrid1View)
                    End If

                    If Not File.Exists(String.Format("{0}", GetPathFileLayout("Proveedores"))) Then
                        lObjetoLayout.SaveDevexpressLayout(GetNameLayout("Proveedores"), ImportGrid1View)
                    End If

                    ' The payroll layout does not come from the grid. The embedded resource is
                    ' parsed as XML and saved directly to the layout path, so malformed resource
                    ' text raises here and is reported by the inner Catch.
                    If Not File.Exists(String.Format("{0}", GetPathFileLayout("Recibos de Nómina"))) Then

                        Dim RecibolXML = New System.Xml.XmlDocument()
                        RecibolXML.LoadXml(My.Resources.Resources.Recibol.ToString)
                        RecibolXML.Save(GetPathFileLayout("Recibos de Nómina"))
                    End If

                    ImportGrid1View.BestFitColumns()

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' The Finally runs on success, error or early exit alike: it closes the wait form
                ' only if it is showing, re-enables events and clears the status message.
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                bEnableEvents = True
                Me.SetProgramMessage("")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Validates the period, reads the general config, loads the month's comprobantes and,
    ''' depending on the config, the tax tables, then fills the pivot control with the monthly
    ''' summary. Validation failures are raised as exceptions, so they reach the Catch and appear in
    ''' the same message box as real errors, followed by the stack trace.
    ''' </summary>
    Private Sub SearchSimpleButton_Click(sender As Object, e As EventArgs) Handles SearchSimpleButton.Click

        If bEnableEvents Then
            bEnableEvents = False
            Try

                ' The config is read again on every click, so changes to it take effect without
                ' reopening the form.
                Dim loGeneralConfig As New CLS_GeneralConfigInfo
                Dim loGeneralConfigBAL As New CLS_GeneralConfigBAL

                loGeneralConfig = loGeneralConfigBAL.GetGeneralConfig()

                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If

                Me.Cursor = Cursors.WaitCursor
                ' DoEvents lets the wait cursor and the wait form paint before the long queries
                ' block the UI thread.
                Application.DoEvents()

                ' The spin value is compared late-bound: 2010 throws, 2011 passes.
                If AnioSpinEdit.EditValue < 2011 Then
                    Throw New Exception("Debe establecer un año superior al 2010")
                End If

                If String.IsNullOrEmpty(MonthComboBoxEdit.SelectedItem) Then
                    Throw New Exception("Debe establecer un mes")
                End If

                ' The second grid is emptied before the new query, so rows from the previous
                ' period are not left on screen if a later step fails.
                ImportGrid2Control1.DataSource = Nothing
                ImportGrid2Control1.RefreshDataSource()

                If loGeneralConfig.ImportarEspirit Then
                    TrabajadoresEspiritbarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    ExportarEspiritbarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    TrabajadoresEspiritbarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If

                SplashScreenManager1.SetWaitFormDescription("Obteniendo los comprobantes del año y mes seleccionados...")

                ' The list query receives the month as the selected item text, while the summary
                ' calls below receive SelectedIndex + 1. For the third item that is 3, so both
                ' refer to the same month only when the items are listed in calendar order.
                Dim lgMaestraBAL As New CLS_gMaestraBAL
                m_gMaestraList = lgMaestraBAL.GetEntityObjectsbyMesAño(MonthComboBoxEdit.SelectedItem, AnioSpinEdit.EditValue, False,
                                                                       OrigenLabelControl.Text)

                ' When both the detail and the sum options are set, the sum queries run second and
                ' overwrite dtImpuestos and dtFacturasImpuestos. When neither is set, both tables
                ' keep what an earlier search left in them. The ISH columns depend only on
                ' MostrarImpuestos.
                If loGeneralConfig.MostrarImpuestos Then
                    If loGeneralConfig.MostrarImpuestosDet Then
                        dtImpuestos = m_gMaestraBAL.GetImpuestosbyMesAño3_3(MonthComboBoxEdit.SelectedItem.ToString,
                                                                            Convert.ToInt32(AnioSpinEdit.EditValue),
                                                                            OrigenLabelControl.Text)
                        dtFacturasImpuestos = m_gMaestraBAL.GetFacturasAndImpuestosbyMesAño3_3(MonthComboBoxEdit.SelectedItem.ToString,
                                                                                               Convert.ToInt32(AnioSpinEdit.EditValue),
                                                                                               OrigenLabelControl.Text)
                    End If

                    If loGeneralConfig.MostrarImpuestosSum Then
                        dtImpuestos = m_gMaestraBAL.GetImpuestosbyMesAñoSum3_3(MonthComboBoxEdit.SelectedItem.ToString,
                                                                               Convert.ToInt32(AnioSpinEdit.EditValue),
                                                                               OrigenLabelControl.Text)
                        dtFacturasImpuestos = m_gMaestraBAL.GetFacturasAndImpuestosbyMesAñoSum3_3(MonthComboBoxEdit.SelectedItem.ToString,
                                                                                                  Convert.ToInt32(AnioSpinEdit.EditValue),
                                                                                                  OrigenLabelControl.Text)
                    End If

                    ' Columns() is looked up by field name; if a loaded layout lacks the column,
                    ' this raises and the search stops in the Catch.
                    ImportGrid1View.Columns("ISHPorcentaje").Visible = True
                    ImportGrid1View.Columns("ISHImporte").Visible = True

                Else
                    ImportGrid1View.Columns("ISHPorcentaje").Visible = False
                    ImportGrid1View.Columns("ISHImporte").Visible = False
                End If

                ' With no list returned, the summary is still loaded so the pivot reflects the
                ' period, then the user is told. Exit Sub inside Try still runs the Finally, so
                ' the flag, wait form and cursor are restored.
                If Not lPrimera AndAlso m_gMaestraList Is Nothing Then
                    CtrL_GeneralAgrupaciones1.LoadPivotGridData(lgMaestraBAL.GetResumenMensual(AnioSpinEdit.EditValue,
                                                                                               MonthComboBoxEdit.SelectedIndex + 1,
                                                                                               OrigenLabelControl.Text))
                    MessageBox.Show("No hay XMLs almacenados en este periodo.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Cancelled comprobantes are dropped unless the form is set to show them. FindAll
                ' builds a new list, so an all-cancelled month ends with an empty list rather than
                ' Nothing.
                If Not m_IsCancelledVisible AndAlso m_gMaestraList IsNot Nothing AndAlso m_gMaestraList.Count > 0 Then
                    m_gMaestraList = m_gMaestraList.FindAll(Function(x) x.Cancelado = False)
                End If

                SplashScreenManager1.SetWaitFormDescription("Cargando el resumen mensual...")

                ' Year, month and the cancelled flag are set on the control before
                ' LoadPivotGridData, and FocusedCellChanged is called after it, so that call acts
                ' on the newly loaded pivot data.
                CtrL_GeneralAgrupaciones1.m_anio = AnioSpinEdit.EditValue
                CtrL_GeneralAgrupaciones1.m_Mes = MonthComboBoxEdit.SelectedItem
                CtrL_GeneralAgrupaciones1.IsCancelledVisible = m_IsCancelledVisible
                CtrL_GeneralAgrupaciones1.LoadPivotGridData(lgMaestraBAL.GetResumenMensual(AnioSpinEdit.EditValue,
                                                                                            MonthComboBoxEdit.SelectedIndex + 1,
                                                                                           OrigenLabelControl.Text))
                CtrL_GeneralAgrupaciones1.FocusedCellChanged()

            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                bEnableEvents = True
                Me.SetProgramMessage("")
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub ExpandBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpandBarButtonItem.ItemClick
        ImportGrid1View.ExpandAllGroups()
    End Sub

    Private Sub ColapsBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ColapsBarButtonItem.ItemClick
        ImportGrid1View.CollapseAllGroups()
    End Sub

    ''' <summary>
    ''' Opens the XML viewer for exactly one checked row. With no selection object, the zero check
    ''' is skipped and the second test fails, so the "only one" message appears. With one row but
    ''' IsSelectedAll set, the viewer is refused as well.
    ''' </summary>
    Private Sub VerXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerXMLBarButtonItem.ItemClick

        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try
                m_gMaestraBAL = New CLS_gMaestraBAL

                ' Exit Sub here still goes through the Finally, so the flag and cursor are
                ' restored.
                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("Debe seleccionar un Xml para poder visualizarlo.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If TempGridCheckMarksSelection IsNot Nothing AndAlso
                    (TempGridCheckMarksSelection.SelectedCount = 1 AndAlso Not TempGridCheckMarksSelection.IsSelectedAll) Then
                    Using Frm As New XmlViewForm
                        ' TryCast yields Nothing for a row of another type; the next line then
                        ' raises and the error is shown by the Catch. The XML text is fetched by
                        ' ID just before the viewer opens.
                        Dim lgMaestra As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), CLS_gMaestraInfo)
                        lgMaestra.XML = m_gMaestraBAL.GetXML(lgMaestra.ID)
                        Frm.gMaestraInfo = lgMaestra
                        Frm.ShowDialog()

                    End Using
                Else
                    MessageBox.Show("Solo debe seleccionar un Xml para poder visualizarlo.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shows the cancellation acknowledgement of one checked row. The row must be marked Cancelado
    ''' and carry a non-empty acknowledgement; each failed condition gets its own message.
    ''' </summary>
    Private Sub VerAcuseCanceladoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerAcuseCanceladoBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                m_gMaestraBAL = New CLS_gMaestraBAL

                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("Debe seleccionar un Comprobante para poder visualizarlo.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If TempGridCheckMarksSelection IsNot Nothing AndAlso
                    (TempGridCheckMarksSelection.SelectedCount = 1 AndAlso Not TempGridCheckMarksSelection.IsSelectedAll) Then

                    Dim lgMaestra As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), CLS_gMaestraInfo)

                    If lgMaestra.Cancelado Then
                        ' DBNull is mapped to an empty string first. VB string comparison treats
                        ' Nothing as empty too, so both null forms lead to the "no
                        ' acknowledgement" message.
                        If If(IsDBNull(lgMaestra.AcuseCancelado), "", lgMaestra.AcuseCancelado) <> "" Then
                            Using Frm As New CancelAckForm
                                Frm.gMaestraInfo = lgMaestra
                                Frm.ShowDialog()
                            End Using
                        Else
                            MessageBox.Show("El comprobante no tiene Acuse de Cancelación.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        MessageBox.Show("Debe seleccionar un Comprobante cancelado para poder visualizar el Acuse de Cancelación.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                Else
                    MessageBox.Show("Solo debe seleccionar un Xml para poder visualizarlo.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the PDF attached to a single checked row, or offers to attach one. Any other selection
    ''' count does nothing at all: there is no message branch here.
    ''' </summary>
    Private Sub VerPdfBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerPdfBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If TempGridCheckMarksSelection IsNot Nothing AndAlso (TempGridCheckMarksSelection.SelectedCount = 1 AndAlso Not TempGridCheckMarksSelection.IsSelectedAll) Then

                    ' The selection count is 1 at this point, so index is 1 - 1 = 0, the same row
                    ' the other handlers read.
                    Dim index As Integer = TempGridCheckMarksSelection.SelectedCount - 1
                    Dim lgMaestra As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(index), CLS_gMaestraInfo)

                    ' A positive IdPDF is taken as meaning an attachment exists. Zero or less goes
                    ' to the attach flow below.
                    If lgMaestra.IdPDF > 0 Then
                        Dim loFile As New CLS_FileAttachInfo
                        loFile = New CLS_FileAttach().GetFileAttach(lgMaestra.IdPDF, True)
                        ' The attachment is written to disk only when the lookup returns a record
                        ' with a positive Id; otherwise the click ends without a message.
                        If loFile IsNot Nothing AndAlso loFile.Id > 0 Then

                            ' The temp directory is created on demand. The file keeps its stored
                            ' name, so two attachments with the same FileName land on the same
                            ' path.
                            If Not Directory.Exists(MOD_General.gSystemConfig.TempDirectory) Then
                                Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)
                            End If

                            Dim lsFileNameTemp As String = String.Empty
                            lsFileNameTemp = IO.Path.Combine(MOD_General.gSystemConfig.TempDirectory, loFile.FileName)

                            LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(lsFileNameTemp, loFile.FileData)

                            Dim lobjProc As New Process

                            ' The PDF opens through the file association of the temp file.
                            ' WaitForExit blocks this form until the viewer process ends, so the
                            ' file is deleted only after the viewer is closed.
                            ' When an already running viewer takes the file, no process is
                            ' attached and the file stays in the temp directory.
                            lobjProc.StartInfo.FileName = lsFileNameTemp
                            If lobjProc.Start() Then
                                lobjProc.WaitForExit()

                                ' A failure to delete the temp file is ignored, so a file that is
                                ' still locked does not turn into an error message after the
                                ' viewer has closed.
                                Try
                                    File.Delete(lsFileNameTemp)
                                Catch ex As Exception
                                End Try
                            End If

                        End If
                    Else
                        ' Attach flow: the chosen file is stored as an attachment linked to the
                        ' comprobante ID, then the comprobante is saved with the new IdPDF. The
                        ' attachment is saved first because its returned id is what the
                        ' comprobante keeps.
                        If MessageBox.Show("Este documento no tiene un PDF adjunto, desa agregar uno?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then

                            Dim openFileDialog1 As New OpenFileDialog()

                            ' RestoreDirectory puts the application's current directory back after
                            ' the dialog, so browsing here does not change relative paths used
                            ' elsewhere.
                            openFileDialog1.InitialDirectory = "c:\"
                            openFileDialog1.Filter = "Pdf files (*.pdf)|*.pdf"
                            openFileDialog1.RestoreDirectory = True

                            If openFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                Dim loFileBAL As New CLS_FileAttach
                                loFileBAL.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                                Dim loFile As New CLS_FileAttachInfo
                                loFile.AttachDate = Now.Date
                                loFile.IdSec = lgMaestra.ID
                                loFile.ProgramSec = "ZalrevikPDF"
                                ' The stored name is Serie followed by Folio, e.g. Serie "A" and
                                ' Folio "123" give "A123.pdf".
                                loFile.FileName = lgMaestra.Serie & lgMaestra.Folio & ".pdf"
                                loFile.FileData = System.IO.File.ReadAllBytes(openFileDialog1.FileName)
                                loFile.ContentType = "PDF"
                                lgMaestra.IdPDF = loFileBAL.Save(loFile)

                                Dim loMaestraBAL As New CLS_gMaestraBAL

                                loMaestraBAL.Save(lgMaestra, Nothing, Nothing)

                            End If
                        End If
                    End If
                End If
            Catch e1 As Exception
                ' Unlike the other handlers, this one shows only the message, without the stack
                ' trace.
                MessageBox.Show(e1.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prints the report for the checked rows. The first row decides the report template
    ''' attachment, the report kind and the QR code, while every checked ID goes into the report as
    ''' one comma-separated string.
    ''' </summary>
    Private Sub VerPrintFormatBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerPrintFormatBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                    Dim idx As Integer

                    Dim lgMaestra As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), CLS_gMaestraInfo)

                    ' The template attachment is looked up by the "ZalrevikRPT" tag and the first
                    ' row's AgrupacionId; when it is found, its Id is passed on to PerformReport.
                    Dim loFileAttach As CLS_FileAttachInfo = New CLS_FileAttach().GetFileAttach("ZalrevikRPT", lgMaestra.AgrupacionId, False)
                    Dim loDocFormatBAL As CLS_ReportBAL = New CLS_ReportBAL
                    Dim loDocFormatInfo As CLS_ReportInfo

                    ' The comparison is exact and case-sensitive: only the payroll origin uses the
                    ' receipts report, and every other origin uses the comprobantes report.
                    If String.Compare(lgMaestra.Origen, "Recibos de Nómina") = 0 Then
                        loDocFormatInfo = loDocFormatBAL.GetReport("GetRecibos")
                    Else
                        loDocFormatInfo = loDocFormatBAL.GetReport("GetComprobantes")
                    End If

                    Dim larrIds As New ArrayList
                    Dim lsIds As String = String.Empty

                    ' The IDs are joined in selection order, e.g. 5, 8 and 13 become "5,8,13". The
                    ' single string is the only element added to larrIds.
                    For idx = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim lgMaestraRow As CLS_gMaestraInfo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(idx), CLS_gMaestraInfo)
                        If String.IsNullOrEmpty(lsIds) Then
                            lsIds = lgMaestraRow.ID.ToString
                        Else
                            lsIds = String.Format("{0},{1}", lsIds, lgMaestraRow.ID.ToString)
                        End If
                    Next
                    larrIds.Add(lsIds)

                    Dim QRCodeBAL As CLS_QRCodeBAL = New CLS_QRCodeBAL
                    ' The full comprobante is loaded only to get SelloCFD for the QR code. When it
                    ' is not found, the QR step is skipped and the report still runs.
                    Dim gMaestra As CLS_gComprobanteInfo = New CLS_gComprobanteBAL().GetEntityObject(lgMaestra.ID)

                    'Si esto no esta vacio se procede a actualizar el campo QR en Comprobante
                    If Not IsNothing(gMaestra) Then
                        QRCodeBAL.BuildAndInsertQRCode(98,
                                                       lgMaestra.ID,
                                                       lgMaestra.Total,
                                                       lgMaestra.TipoDeCambio,
                                                       lgMaestra.VersionCFDI,
                                                       gMaestra.SelloCFD,
                                                       lgMaestra.RFCEmisor,
                                                       lgMaestra.RFCReceptor,
                                                       lgMaestra.uuid,
                                                       2)
                    End If

                    ' The Finally deletes the QR record with the same 98 and ID that were used to
                    ' build it, even when the report fails, so the QR exists only for this print.
                    ' The delete runs even when no QR was built.
                    Try
                        Dim loReport As New WinForms.eBook.CLS_Report
                        If loFileAttach IsNot Nothing AndAlso loFileAttach.Id > 0 Then
                            loReport.PerformReport(loDocFormatInfo.Id, larrIds, 0, loFileAttach.Id)
                        Else
                            loReport.PerformReport(loDocFormatInfo.Id, larrIds, 0)
                        End If
                    Finally
                        QRCodeBAL.DeleteQRCode(98, lgMaestra.ID)
                    End Try
                End If
            Catch e1 As Exception
                MessageBox.Show(e1.Message & vbNewLine & e1.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Collects every checked row and opens the grouping dialog with them. The checks are cleared
    ''' after the dialog closes, whatever the user did in it.
    ''' </summary>
    Private Sub AgrupacionBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AgrupacionBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then

                    Dim lgMaestraList As New List(Of CLS_gMaestraInfo)

                    For idx = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        ' GetSelectedRow returns Object; the row is converted implicitly when
                        ' added, so a row of another type raises here and ends in the Catch.
                        lgMaestraList.Add(TempGridCheckMarksSelection.GetSelectedRow(idx))
                    Next

                    If lgMaestraList.Count > 0 Then
                        Using Frm As New ChangeGroupForm
                            Frm.gMaestraInfoList = lgMaestraList
                            Frm.ShowDialog()
                        End Using

                        TempGridCheckMarksSelection.ClearSelection()

                    End If
                Else
                    MessageBox.Show("Debe seleccionar un Xml para hacer el cambio.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If


            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Paints positive values in the Counter and Total columns in bold red; zero and negative
    ''' values keep the default look. A new bold Font is created from the current one each time such
    ''' a cell is drawn.
    ''' </summary>
    Private Sub TreeList1_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs)
        If e.Column.FieldName = "Counter" OrElse e.Column.FieldName = "Total" Then
            If e.CellValue > 0 Then
                e.Appearance.ForeColor = Color.Red
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
            End If
        End If
    End Sub

End Class
