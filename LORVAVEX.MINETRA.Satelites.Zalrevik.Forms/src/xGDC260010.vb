' Windows form that lets a user pick a year and month, load a grid of records for the Zalrevik or
' AuditaNet satellite on a background thread, and then view, print or export the checked rows.
' Load reads the Satellite property to choose the export file-name template, the book name used
' for header lookups and the permission flag, so Satellite must be set before the form is shown. A
' search hands plain copies of the filter values to LoadCFDIs, which reports back through CallBack
' as string-keyed steps that EventCallBackGral turns into grid and status updates. The report, XML
' view and XML/PDF export handlers work on the rows checked in TempGridCheckMarksSelection, and
' they use bEnableEvents as a guard against overlapping actions that their Finally blocks reset.
' The grid layout is restored per form, satellite and user on Load and saved again on FormClosing.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.Classes

''' <summary>
''' Grid form whose report, view and export handlers act on the rows checked in NominasGridView; the
''' Satellite value decides which report, XML source, book and permission set each of them uses.
''' </summary>
Public Class xGDC260010
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Filled from the editors on each search click before validation, so a rejected year is still
    ''' stored here.
    ''' </summary>
    Private Anio As Integer = 0
    Private Mes As String = String.Empty
    ''' <summary>
    ''' Token template such as [RFCRECEPTOR]_[SERIE][FOLIO] that FileNameFormat fills from a header
    ''' row; Load sets a satellite default and replaces it with a configured value when that value
    ''' is non-empty.
    ''' </summary>
    Private ExportNameFormat As String = String.Empty
    ''' <summary>
    ''' Book name handed to CLS_BookDataset when the exports look up a header row by NUM_DOC; Load
    ''' sets it to "gMaestra" or "gMaestraSAT" depending on Satellite.
    ''' </summary>
    Private BookRecibos As String
    ''' <summary>
    ''' Checkbox selector on NominasGridView; its selected rows are the input of the report, XML
    ''' view and XML/PDF export actions, and it is cleared after a report, on the cancelled toggle,
    ''' on a CLEARSELECTION step and on export errors.
    ''' </summary>
    Private TempGridCheckMarksSelection As GridCheckBoxRowSelector
    Private ReciboBal As CLS_ReciboBAL

    Private SatellitePermissions As CLS_PERMISOS
    ''' <summary>
    ''' Starts True, so querying stays allowed when permissions come back Nothing or fail to load;
    ''' LoadUserPermissions may set it False.
    ''' </summary>
    Private CanQuery As Boolean = True
    ''' <summary>
    ''' Whether rows with Cancelado = True are shown; the row filter reads it, and the query methods
    ''' receive it as their cancelled flag.
    ''' </summary>
    Private IsCancelledVisible As Boolean = False
    ''' <summary>
    ''' Records whether the last query ran with cancelled rows included, so that showing them again
    ''' can skip a new query when they are already loaded.
    ''' </summary>
    Private CancelledLoaded As Boolean = False

    ''' <summary>
    ''' Channel between the loading thread and the form: LoadCFDIs fires steps into it, and
    ''' EventCallBackGral receives them.
    ''' </summary>
    Private CallBack As CLS_BackgroundCallBack


    ''' <summary>
    ''' Single instance reused for every XML view; each view writes its XML into it before it is
    ''' passed to XmlViewForm.
    ''' </summary>
    Private gMaestraInfo As New CLS_gMaestraInfo

    ''' <summary>
    ''' Values arrive through a CType of TypeDateRadioGroup.EditValue, so the radio items must carry
    ''' 1 and 2 to match these members.
    ''' </summary>
    Public Enum TypeDate
        FechaPago = 1
        FechaFacturacion = 2
    End Enum

    ''' <summary>
    ''' Defaults to Zalrevik. Load reads it once to fix the template, the book name and the
    ''' permissions, so it must be set before the form loads.
    ''' </summary>
    Private m_Satellite As SatelliteId = SatelliteId.Zalrevik
    Public Property Satellite As SatelliteId
        Get
            Return m_Satellite
        End Get
        Set(value As SatelliteId)
            m_Satellite = value
        End Set
    End Property


    ''' <summary>
    ''' The integer value is part of the layout name and path, so renumbering a member would detach
    ''' users from their saved layouts.
    ''' </summary>
    Public Enum SatelliteId
        Zalrevik = 0
        AuditaNet = 1
    End Enum


    ''' <summary>
    ''' Sets up the selector, the default date filters, the grid layout and the per-satellite
    ''' settings, then creates the background callback. A failure outside the layout block is shown
    ''' in a message box and leaves the remaining steps undone.
    ''' </summary>
    Private Sub frmReciboNominasvb_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            ReciboBal = New CLS_ReciboBAL

            TempGridCheckMarksSelection = New GridCheckBoxRowSelector(NominasGridView)

            ' Defaults the filters to today: the year editor takes the current time, and the month
            ' combo index is the month minus one, so March gives index 2.
            AnioTimeEdit.Time = Now
            MesComboBoxEdit.SelectedIndex = Now.Date.Month - 1

            Dim mvarMinetraGrid As New CLS_xtraGridControl
            ' Layout errors are swallowed here, so a bad or missing layout file does not stop the
            ' form from loading.
            Try
                ' When no layout file exists yet for this form, satellite and user, the current
                ' designer layout is saved under the layout name first, so the restore below has a
                ' saved layout to read.
                If Not File.Exists(String.Format("{0}", GetPathFileLayout())) Then
                    mvarMinetraGrid.SaveDevexpressLayout(GetNameLayout(), NominasGridView)
                End If
                mvarMinetraGrid.RestoreDevexpressLayout(GetNameLayout(), NominasGridView)
                NominasGridView.BestFitColumns()
            Catch ex As Exception
            End Try

            Select Case Satellite
                Case SatelliteId.Zalrevik
                    ExportNameFormat = "[RFCRECEPTOR]_[SERIE][FOLIO]" 'Se inicializa con el formato predeterminado
                    MOD_General.gZalrevikConfig = New CLS_GeneralConfigBAL().GetGeneralConfig()
                    ' The configured format replaces the default only when the config, its
                    ' ExportNameFormat and that value's text are all present and non-empty.
                    If MOD_General.gZalrevikConfig IsNot Nothing AndAlso
                       MOD_General.gZalrevikConfig.ExportNameFormat IsNot Nothing AndAlso
                       Not String.IsNullOrEmpty(MOD_General.gZalrevikConfig.ExportNameFormat.ToString()) Then
                        ExportNameFormat = MOD_General.gZalrevikConfig.ExportNameFormat
                    End If
                    BookRecibos = "gMaestra"
                    LoadUserPermissions(SatelliteId.Zalrevik)
                Case SatelliteId.AuditaNet
                    ExportNameFormat = "[RFCRECEPTORSAT]_[SERIESAT][FOLIOSAT]" 'Se inicializa con el formato predeterminado

                    ' AuditaNet reads its template from the FormatOutputName column of the first
                    ' header row of the SATBrowserConfig book; an empty value keeps the default.
                    Dim x = New CLS_BookDataset("SATBrowserConfig", "NUM_DOC > 0")
                    If x IsNot Nothing AndAlso x.HeaderTable.Rows.Count > 0 Then
                        Dim TempString = x.HeaderTable.Rows(0)("FormatOutputName").ToString
                        If Not String.IsNullOrEmpty(TempString) Then
                            ExportNameFormat = TempString
                        End If
                    End If

                    BookRecibos = "gMaestraSAT"
                    LoadUserPermissions(SatelliteId.AuditaNet)
            End Select

            ' Runs after the layout restore, so a column named CheckMarkSelection is always first
            ' and every other visible column moves one place to the right.
            For Each tmpColumn As GridColumn In NominasGridView.Columns
                If tmpColumn.FieldName = "CheckMarkSelection" Then
                    tmpColumn.VisibleIndex = 0
                ElseIf tmpColumn.VisibleIndex >= 0 Then
                    tmpColumn.VisibleIndex += 1
                End If
            Next

            'Background Task
            CallBack = New CLS_BackgroundCallBack
            ' Subscribed at the end of Load, so the handler is attached before any search can
            ' start.
            AddHandler CallBack.GralCallBack, AddressOf EventCallBackGral


        Catch ex As System.Exception
            MessageBox.Show(String.Format("frmReciboNominasvb_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the filters on the UI thread, then passes a new thread that runs LoadCFDIs to
    ''' CallBack.RunMethod. It does nothing while bEnableEvents is False, for example while an
    ''' earlier load still shows its loading panel.
    ''' </summary>
    Private Sub SearchSimpleButton_Click(sender As System.Object, e As System.EventArgs) Handles SearchSimpleButton.Click
        If CanQuery = False Then
            MessageBox.Show("Este usuario no tiene permisos para ver recibos de nómina", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If bEnableEvents = True Then
            Try
                Anio = AnioTimeEdit.Time.Year
                Mes = CType(MesComboBoxEdit.SelectedItem, String)
                ' SelectedIndex is zero-based, so March (index 2) gives MonthNumber 3. The
                ' FechaFacturacion queries use the month text in Mes, and the FechaPago queries
                ' use this number.
                Dim MonthNumber = MesComboBoxEdit.SelectedIndex + 1

                ' Years up to 2008 are rejected.
                If Anio <= 2008 Then
                    MessageBox.Show("Especifique un año válido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' With no month chosen, Mes is Nothing and MonthNumber is 0; this exit comes
                ' before Mes.ToLower below would fail.
                If MesComboBoxEdit.SelectedIndex < 0 Then
                    MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                NominasGridView.ViewCaption = String.Format("Recibos de nómina de {0} del {1}", Mes.ToLower, Anio)
                NominasGridView.BestFitColumns()
                ' Marks what this query will contain, so a later toggle of cancelled rows knows
                ' whether they are already loaded.
                CancelledLoaded = IsCancelledVisible

                ' Copies are taken on the UI thread and captured by the lambda, so LoadCFDIs works
                ' with fixed values and reads no control or form field except CallBack.
                Dim Year As Integer = Anio
                Dim MonthName As String = Mes
                Dim IsCancelledVisible2 As Boolean = IsCancelledVisible
                Dim Satellite2 As SatelliteId = Satellite
                Dim TypeDate2 As TypeDate = CType(TypeDateRadioGroup.EditValue, TypeDate)
                ' A new thread is created for each search, and nothing here waits for it, so the
                ' click handler returns while the query runs.
                Dim LoadingThread As New Threading.Thread(Sub() LoadCFDIs(Year, MonthName, MonthNumber, IsCancelledVisible2, Satellite2, TypeDate2))
                CallBack.RunMethod(LoadingThread)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("SearchSimpleButton_Click: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies the steps fired by LoadCFDIs to the form. The StepCustom strings must match the ones
    ''' fired there; an unknown step or a Nothing response is ignored.
    ''' </summary>
    Private Sub EventCallBackGral(sender As Object, e As CLS_BackgroundResponse)
        If e.Response IsNot Nothing Then
            Select Case e.Response.StepCustom
                Case "LOADGRID"
                    NominasGridControl.DataSource = e.Response.TableValue
                ' WAITGRID and NOWAITGRID bracket a load. Between them bEnableEvents is False, so
                ' searches and the report, view and export handlers do nothing.
                Case "WAITGRID"
                    bEnableEvents = False
                    NominasGridView.ShowLoadingPanel()
                Case "NOWAITGRID"
                    bEnableEvents = True
                    NominasGridView.HideLoadingPanel()
                Case "CLEARSELECTION"
                    TempGridCheckMarksSelection.ClearSelection()
                Case "PROGRAMMESSAGE"
                    SetProgramMessage(e.Response.MssgGral)
                ' Shown both in the status text and as a dialog; LoadCFDIs uses this step for an
                ' empty result and for errors.
                Case "SHOWMSSG"
                    SetProgramMessage(e.Response.MssgGral)
                    MessageBox.Show(e.Response.MssgGral, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Toggles cancelled rows. Showing them re-runs the search only when the last query ran without
    ''' them; hiding them never re-queries, because the row filter simply drops them. Example:
    ''' search with them hidden, click show (new query, CancelledLoaded becomes True), click hide,
    ''' click show again (no query).
    ''' </summary>
    Private Sub ShowCancelledBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowCancelledBarButtonItem.ItemClick
        If IsCancelledVisible Then
            ShowCancelledBarButtonItem.Caption = "Mostrar Cancelados"
            IsCancelledVisible = False
        Else
            ShowCancelledBarButtonItem.Caption = "Ocultar Cancelados"
            IsCancelledVisible = True

            If CancelledLoaded = False Then
                ' PerformClick goes through SearchSimpleButton_Click, so the permission and filter
                ' checks apply and the query picks up the new IsCancelledVisible.
                SearchSimpleButton.PerformClick()
            End If
        End If
        ' The selection is cleared on every toggle, so no checked row can end up hidden;
        ' RefreshDataSource reapplies the row filter with the new flag.
        TempGridCheckMarksSelection.ClearSelection()
        NominasGridControl.RefreshDataSource()
    End Sub

    Private Sub NominasGridView_RowStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles NominasGridView.RowStyle
        ' Negative handles belong to group and special rows, which have no Cancelado value. Data
        ' rows with Cancelado True get a salmon-to-seashell gradient.
        If e.RowHandle >= 0 Then
            If Convert.ToBoolean(NominasGridView.GetRowCellValue(e.RowHandle, NominasGridView.Columns("Cancelado"))) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides rows whose Cancelado column is True while IsCancelledVisible is False. Every other row
    ''' is left to the grid's normal filtering, because Handled stays False for it.
    ''' </summary>
    Private Sub NominasGridView_CustomRowFilter(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowFilterEventArgs) Handles NominasGridView.CustomRowFilter
        Try
            Dim View As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            If View Is Nothing Then
                Exit Sub
            End If
            ' DirectCast throws when the data source is not a DataView, and a Cancelado value that
            ' cannot convert to Boolean also throws; in both cases the empty Catch leaves that row
            ' to normal filtering.
            Dim source As DataView = DirectCast(View.DataSource, DataView)

            If source IsNot Nothing Then
                ' e.ListSourceRow indexes the data source rather than the visible order, so the
                ' lookup stays correct while the grid is sorted or grouped.
                If CBool(source(e.ListSourceRow)("Cancelado")) Then
                    If IsCancelledVisible = False Then
                        e.Visible = False
                        e.Handled = True
                    End If
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Opens one report for all checked rows. Their Id values are joined into a single
    ''' comma-separated parameter for the report that Satellite selects.
    ''' </summary>
    Private Sub VisualizarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VisualizarButtonItem.ItemClick
        If bEnableEvents = True Then
            ' Cleared before the work and restored in Finally, which also runs on the Exit Sub
            ' below, so a second click during the report does nothing.
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                If TempGridCheckMarksSelection IsNot Nothing Then
                    If TempGridCheckMarksSelection.SelectedCount = 0 Then
                        MessageBox.Show("No se ha seleccionado ninguna Factura para visualizar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    If TempGridCheckMarksSelection.SelectedCount > 0 Then
                        Dim tmpReportProcedure As New CLS_ReportBAL
                        Dim tmpReportInfo As CLS_ReportInfo = Nothing

                        Select Case Satellite
                            Case SatelliteId.Zalrevik
                                tmpReportInfo = tmpReportProcedure.GetReport("GetRecibos")
                            Case SatelliteId.AuditaNet
                                tmpReportInfo = tmpReportProcedure.GetReport("GetRecibosSAT")
                        End Select

                        ' The throw lands in the Catch below, which shows the message, while
                        ' Finally still resets the state.
                        If tmpReportInfo Is Nothing Then
                            Throw New Exception("No se ha encontrado el reporte.")
                        End If
                        Dim Parameters = New ArrayList()
                        Dim ReciboIds As String = String.Empty

                        ' Builds the Id list in selection order: Ids 15, 22 and 31 give
                        ' "15,22,31", and a single row gives just its Id.
                        For I As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                            Dim ReciboId As String = TempGridCheckMarksSelection.GetSelectedRow(I).Row("Id").ToString
                            If String.IsNullOrEmpty(ReciboIds) Then
                                ReciboIds = ReciboId.ToString()
                            Else
                                ReciboIds = String.Format("{0},{1}", ReciboIds, ReciboId.ToString())
                            End If
                        Next

                        Parameters.Add(ReciboIds)
                        Dim tmpReportClass As New eBook.CLS_Report
                        tmpReportClass.PerformReport(tmpReportInfo.Id, Parameters, ReportOutputFormat.ODefault)

                        ' The selection is cleared only after PerformReport returns without an
                        ' error.
                        TempGridCheckMarksSelection.ClearSelection()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("VisualizarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the XML of exactly one checked row. Zero rows, several rows or a select-all state each
    ''' end with a message instead.
    ''' </summary>
    Private Sub VerXMLBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerXMLBarButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                Dim tmpgMaestraBal As New CLS_gMaestraBAL

                ' Exit Sub inside Try still runs Finally, which restores bEnableEvents and the
                ' cursor.
                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("Debe seleccionar un Xml para poder visualizarlo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                'Si el checkmarkselection selecciono 1 iterar.. y solo mostrar uno
                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount = 1 AndAlso TempGridCheckMarksSelection.IsSelectedAll = False Then
                    Using tmpXmlForm As New XmlViewForm
                        ' The XML lookups take a table of UUIDs, so a one-row, one-column table is
                        ' built for the single selected row.
                        Dim tmpDataTable = New DataTable()
                        tmpDataTable.Columns.Add("UUID")
                        tmpDataTable.Rows.Add(TempGridCheckMarksSelection.GetSelectedRow(0).Row("UUID"))

                        Select Case Satellite
                            Case SatelliteId.Zalrevik
                                tmpDataTable = ReciboBal.GetXMLgMaestra(tmpDataTable)
                            Case SatelliteId.AuditaNet
                                tmpDataTable = ReciboBal.GetXMLgMaestraSAT(tmpDataTable)
                        End Select

                        ' When the lookup returns no row, the viewer does not open and no message
                        ' is shown.
                        If tmpDataTable.Rows.Count > 0 Then
                            gMaestraInfo.XML = tmpDataTable.Rows(0)("XML")
                            gMaestraInfo.XML = tmpgMaestraBal.GetGenericXML(tmpDataTable.Rows(0)("UUID"))
                            tmpXmlForm.gMaestraInfo = gMaestraInfo
                            tmpXmlForm.ShowDialog()
                        End If

                        tmpDataTable.Dispose()
                    End Using
                Else
                    MessageBox.Show("Solo debe seleccionar un Xml para poder visualizarlo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("VisualizarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid layout under the form, satellite and user name. It is skipped while
    ''' bEnableEvents is False, so closing during a load or an export leaves the stored layout as it
    ''' was.
    ''' </summary>
    Private Sub xGDC260010_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bEnableEvents = True Then
            bEnableEvents = False
            Try
                SetProgramMessage("Guardando el layout del grid principal...")
                Dim mvarMinetraGrid As New CLS_xtraGridControl
                mvarMinetraGrid.SaveDevexpressLayout(GetNameLayout(), NominasGridView)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage("")
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the stored XML of each checked row to a chosen folder, with file names built from
    ''' ExportNameFormat. The UUIDs are gathered first so that all XML is fetched in one call; each
    ''' row is then matched back to its XML by UUID and to its header row by Id.
    ''' </summary>
    Private Sub ExportarXMLBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarXMLBarButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            ' Created before Try, so Finally can close the wait form on every path.
            Dim _SplashManager As New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), False, False)

            Try
                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ninguna Factura para Exportar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    If TempGridCheckMarksSelection.SelectedCount > 0 Then
                        If MessageBox.Show("¿Desea exportar los XML seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Dim folderBrowserDialog = New FolderBrowserDialog()
                            ' The dialog result is not read; cancelling leaves SelectedPath empty,
                            ' and the next check treats that as no folder chosen.
                            folderBrowserDialog.ShowDialog()
                            'si no selecciono ninguna carpeta.
                            If String.IsNullOrEmpty(folderBrowserDialog.SelectedPath) Then
                                MessageBox.Show("No seleccionó ningún directorio para guardar la información, favor de verificar")
                                Exit Sub
                            Else
                                Dim CountXML As Integer = 0

                                _SplashManager.ShowWaitForm()
                                _SplashManager.SetWaitFormCaption("Exportando XML(s)")
                                _SplashManager.SetWaitFormDescription("...")

                                Dim tmpDataTable = New DataTable()
                                tmpDataTable.Columns.Add("UUID")

                                For I As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                    Dim UUID As String = CType(TempGridCheckMarksSelection.GetSelectedRow(I).Row("UUID"), String)
                                    If UUID.Length > 36 Then
                                        UUID = UUID.Replace("-[0-9]{1,3}$", String.Empty)
                                    End If

                                    tmpDataTable.Rows.Add(UUID)
                                Next


                                ' The returned table is searched below by its UUID column, and
                                ' each match supplies the XML column.
                                Select Case Satellite
                                    Case SatelliteId.Zalrevik
                                        tmpDataTable = ReciboBal.GetXMLgMaestra(tmpDataTable)
                                    Case SatelliteId.AuditaNet
                                        tmpDataTable = ReciboBal.GetXMLgMaestraSAT(tmpDataTable)
                                End Select

                                Dim doc As New Xml.XmlDocument
                                Dim withErrorsExport As Boolean = False
                                ' The log file sits in the export folder and is appended to, so
                                ' entries from earlier runs remain.
                                Dim errorLogPath As String = Path.Combine(folderBrowserDialog.SelectedPath, "ExportXmlLog.txt")

                                For I As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                    CountXML = CountXML + 1
                                    ' Progress shows as "n de total", counted over the checked
                                    ' rows, including rows that are later skipped.
                                    _SplashManager.SetWaitFormDescription(String.Format("{0} de {1}", CountXML, TempGridCheckMarksSelection.SelectedCount))
                                    Dim row = CType(TempGridCheckMarksSelection.GetSelectedRow(I).Row, DataRow)
                                    Dim reciboId As String = TempGridCheckMarksSelection.GetSelectedRow(I).Row("Id").ToString

                                    Dim rfcRec = row("RFCReceptor").ToString
                                    Dim razonsocialrec As String = row("RazonSocialReceptor").ToString
                                    Dim tmpUUID As String = row("UUID").ToString
                                    Dim tmpTipoNomina As String = row("TipoNomina").ToString
                                    Dim tmpPeriodicidadPago As String = row("PeriodicidadPago").ToString
                                    Dim tmpFechaPago As String = row("FechaPago").ToString

                                    If Not String.IsNullOrEmpty(tmpFechaPago) Then
                                        tmpFechaPago = CDate(tmpFechaPago).ToString("yyyyMMdd")
                                    End If

                                    ' Rows with no XML match, an empty XML or no header row are
                                    ' skipped without a log entry, so they are absent from the
                                    ' folder and no error is shown.
                                    Dim selectedRows As DataRow() = tmpDataTable.[Select](String.Format("UUID = '{0}'", tmpUUID))

                                    If selectedRows.Length > 0 Then
                                        Dim tmpXML As String = selectedRows(0)("XML").ToString
                                        If Not String.IsNullOrEmpty(tmpXML) Then
                                            ' The header row for the file name comes from
                                            ' BookRecibos by NUM_DOC = Id. CInt throws on a
                                            ' non-numeric Id, and that ends the whole export in
                                            ' the outer Catch.
                                            Dim tmpBookDataset As New CLS_BookDataset(BookRecibos, String.Format("NUM_DOC = {0}", CInt(reciboId)))
                                            If tmpBookDataset IsNot Nothing AndAlso tmpBookDataset.HeaderTable.Rows.Count > 0 Then
                                                ' When two rows produce the same name they target
                                                ' the same file, and the later save replaces the
                                                ' earlier one.
                                                Dim FileName As String = FileNameFormat(ExportNameFormat, tmpBookDataset.HeaderTable.Rows(0)) + ".xml"
                                                Try
                                                    ' One XmlDocument is reused and LoadXml replaces its
                                                    ' content each time. A parse or save failure is
                                                    ' logged, and the loop moves on to the next row.
                                                    doc.LoadXml(tmpXML)
                                                    doc.Save(Path.Combine(folderBrowserDialog.SelectedPath, FileName))
                                                Catch errProcess As Exception
                                                    ' The separator line with the current time is
                                                    ' written once per run, just before the first
                                                    ' failure entry.
                                                    If Not withErrorsExport Then
                                                        File.AppendAllText(errorLogPath, Now & "========================================================================" & vbCrLf)
                                                    End If

                                                    withErrorsExport = True

                                                    Dim tmpError As String = String.Format("Error al cargar el XML - {0}, {1}, {2}, {3}, {4}, {5}{6}", tmpTipoNomina, tmpPeriodicidadPago, tmpFechaPago, rfcRec, razonsocialrec, tmpUUID, vbCrLf)
                                                    File.AppendAllText(errorLogPath, tmpError)
                                                End Try
                                            End If
                                        End If
                                    End If
                                Next

                                If _SplashManager.IsSplashFormVisible = True Then
                                    _SplashManager.CloseWaitForm()
                                End If

                                ' Any logged failure replaces the success message with an offer to
                                ' open the log in Notepad.
                                If withErrorsExport Then
                                    If MessageBox.Show("Proceso finalizado. No se pudieron exportar algunos XML's. ¿Ver registro?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                                        Process.Start("notepad.exe", errorLogPath)
                                    End If
                                Else
                                    MessageBox.Show("Archivo(s) XML guardado(s) correctamente en: " & folderBrowserDialog.SelectedPath, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportarXMLBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' An error outside the per-file Try ends the whole export and clears the
                ' selection; files already written stay on disk.
                TempGridCheckMarksSelection.ClearSelection()
            Finally
                If _SplashManager.IsSplashFormVisible = True Then
                    _SplashManager.CloseWaitForm()
                End If
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Writes one PDF per checked row: the stored attachment when IdPDF is positive, and otherwise
    ''' the report for that single Id, rendered through Crystal Reports.
    ''' </summary>
    Private Sub ExportarPDFBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarPDFBarButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Dim _SplashManager As New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), False, False)
            Try
                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ninguna Factura para Exportar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    If TempGridCheckMarksSelection.SelectedCount > 0 Then
                        If MessageBox.Show("¿Desea exportar los PDF's seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Dim folderBrowserDialog = New FolderBrowserDialog()
                            folderBrowserDialog.ShowDialog()
                            'si no selecciono ninguna carpeta.
                            If String.IsNullOrEmpty(folderBrowserDialog.SelectedPath) Then
                                MessageBox.Show("No seleccionó ningún directorio para guardar la información, favor de verificar")
                                Exit Sub
                            Else
                                _SplashManager.ShowWaitForm()
                                _SplashManager.SetWaitFormCaption("Exportando PDF(s)")
                                _SplashManager.SetWaitFormDescription("...")

                                Dim CountPDF As Integer = 0
                                Dim doc As New Xml.XmlDocument
                                Dim tmpXML As String = String.Empty

                                Dim tmpReportProcedure As New CLS_ReportBAL
                                Dim tmpReportInfo As CLS_ReportInfo = Nothing

                                Select Case Satellite
                                    Case SatelliteId.Zalrevik
                                        tmpReportInfo = tmpReportProcedure.GetReport("GetRecibos")
                                    Case SatelliteId.AuditaNet
                                        tmpReportInfo = tmpReportProcedure.GetReport("GetRecibosSAT")
                                End Select

                                If tmpReportInfo Is Nothing Then
                                    Throw New Exception("No se ha encontrado el reporte.")
                                End If

                                ' The report metadata and the .rpt path under the current
                                ' directory's RPT folder are resolved once, before the loop, and
                                ' reused for every row that needs rendering.
                                Dim tmpRptFilePath = tmpReportProcedure.GetRPTFilePath(Path.Combine(Environment.CurrentDirectory, "RPT"), tmpReportInfo.Id)

                                For I As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                    CountPDF = CountPDF + 1
                                    _SplashManager.SetWaitFormDescription(String.Format("{0} de {1}", CountPDF, TempGridCheckMarksSelection.SelectedCount))
                                    Dim row = CType(TempGridCheckMarksSelection.GetSelectedRow(I).Row, DataRow)
                                    Dim reciboId As String = TempGridCheckMarksSelection.GetSelectedRow(I).Row("Id").ToString

                                    Dim Serie As String = row("Serie").ToString
                                    Dim Folio As String = row("Folio").ToString
                                    Dim FechaPago As String = row("FechaPago").ToString
                                    If Not String.IsNullOrEmpty(FechaPago) Then
                                        FechaPago = CDate(FechaPago).ToString("yyyyMMdd")
                                    End If

                                    ' IdPDF must hold integer text; an empty or DBNull value makes
                                    ' CInt throw, which stops the export in the outer Catch.
                                    Dim IdPDf As Integer = CInt(row("IdPDF").ToString)

                                    Dim tmpBookDataset As New CLS_BookDataset(BookRecibos, String.Format("NUM_DOC = {0}", CInt(reciboId)))
                                    If tmpBookDataset IsNot Nothing AndAlso tmpBookDataset.HeaderTable.Rows.Count > 0 Then
                                        Dim FileName As String = FileNameFormat(ExportNameFormat, tmpBookDataset.HeaderTable.Rows(0)) + ".pdf"
                                        Dim FilePath As String = Path.Combine(folderBrowserDialog.SelectedPath, FileName)
                                        ' A positive IdPDF means a stored file exists. It is
                                        ' written as it is, and the download is recorded through
                                        ' PushBitacora; if the attachment comes back Nothing or
                                        ' with Id 0, no file is written for that row.
                                        If IdPDf > 0 Then
                                            Dim File_Attach As New CLS_FileAttachInfo
                                            File_Attach = (New CLS_FileAttach).GetFileAttach(IdPDf, True)

                                            If File_Attach IsNot Nothing AndAlso File_Attach.Id > 0 Then
                                                PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(FilePath, File_Attach.FileData)
                                                CLS_BitacoraBAL.PushBitacora("Descargas de PDF", FileName, FilePath, CInt(reciboId), "Descarga OK", "Recibos de Nómina", "")
                                            End If
                                        Else
                                            Dim SubReportParameter As Hashtable
                                            SubReportParameter = New Hashtable()
                                            ' The report is filtered to this one Id.
                                            SubReportParameter.Add("@gMaestraIds", reciboId.ToString())

                                            ' Using disposes each ReportDocument after its export,
                                            ' so rendered reports are not kept across iterations.
                                            Using Report As ReportDocument = eBook.CLS_Report.LoadRPT(tmpRptFilePath, SubReportParameter, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                                                Report.ExportToDisk(ExportFormatType.PortableDocFormat, FilePath)
                                            End Using
                                        End If
                                    End If
                                Next


                                If _SplashManager.IsSplashFormVisible = True Then
                                    _SplashManager.CloseWaitForm()
                                End If
                            End If
                            ' Reached only after a folder was chosen, since the empty-path branch
                            ' exits first; it appears even when some rows produced no file.
                            MessageBox.Show("Archivo(s) PDF guardado(s) correctamente en: " & folderBrowserDialog.SelectedPath, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportarPDFBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TempGridCheckMarksSelection.ClearSelection()
            Finally
                If _SplashManager.IsSplashFormVisible = True Then
                    _SplashManager.CloseWaitForm()
                End If
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub BuscarBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BuscarBarButtonItem.ItemClick
        ' Toggles the find panel through AlwaysVisible instead of opening it once, so it stays
        ' open until the button is clicked again.
        If NominasGridView.IsFindPanelVisible Then
            NominasGridView.OptionsFind.AlwaysVisible = False
        Else
            NominasGridView.OptionsFind.AlwaysVisible = True
        End If

    End Sub

    Private Sub VistaPreviaBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VistaPreviaBarButtonItem.ItemClick
        NominasGridView.ShowPrintPreview()
    End Sub

    Private Sub ExportarExcelBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarExcelBarButtonItem.ItemClick
        CLS_Excel.ExportAndOpenExcelFile(NominasGridControl)
    End Sub

    ''' <summary>
    ''' Runs on the loading thread and touches the form only through CallBack events, in a fixed
    ''' order: status text, grid cleared with a Nothing table, loading panel on, query, then the
    ''' result and loading panel off.
    ''' </summary>
    Private Sub LoadCFDIs(_anio As Integer, _mes As String, MonthNumber As Integer, _IsCancelledVisible As Boolean, _Satellite As SatelliteId, _TypeDate As TypeDate)
        Try
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "PROGRAMMESSAGE", .MssgGral = "Obteniendo los comprobantes..."})
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOADGRID", .TableValue = Nothing})
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "WAITGRID"})

            Dim ReciboAccess As New CLS_ReciboBAL
            Dim tmpTable As DataTable = Nothing

            Select Case _Satellite
                Case SatelliteId.Zalrevik
                    ' FechaFacturacion queries take the month name; any other TypeDate value,
                    ' FechaPago included, uses the month number.
                    If _TypeDate = TypeDate.FechaFacturacion Then
                        tmpTable = ReciboAccess.GetRecibosNominas(_anio, _mes, _IsCancelledVisible)
                    Else
                        tmpTable = ReciboAccess.GetRecibosNominasByFechaPago(_anio, MonthNumber, _IsCancelledVisible)
                    End If
                Case SatelliteId.AuditaNet
                    If _TypeDate = TypeDate.FechaFacturacion Then
                        tmpTable = ReciboAccess.GetRecibosNominasSAT(_anio, _mes, _IsCancelledVisible)
                    Else
                        tmpTable = ReciboAccess.GetRecibosNominasSATByFechaPago(_anio, MonthNumber, _IsCancelledVisible)
                    End If
            End Select

            ' An empty or Nothing result still goes on to LOADGRID and NOWAITGRID, so the grid is
            ' emptied and unlocked after the message.
            If tmpTable Is Nothing OrElse tmpTable.Rows.Count <= 0 Then
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWMSSG", .MssgGral = "No se encontraron recibos en el año y mes seleccionado."})
            End If

            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOADGRID", .TableValue = tmpTable})
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "NOWAITGRID"})
        Catch ex As Exception
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWMSSG", .MssgGral = ex.Message})
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "NOWAITGRID"})
        Finally
            ' Clears the status text on every path.
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "PROGRAMMESSAGE", .MssgGral = String.Empty})
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each [COLUMN] token, where COLUMN is a column caption in upper case, with that
    ''' column's value from Row. Dates become yyyyMMdd, and null or empty values become an empty
    ''' string. Example: "[RFCRECEPTOR]_[SERIE][FOLIO]" with RFCReceptor "ABC123", Serie "A" and
    ''' Folio "45" gives "ABC123_A45".
    ''' </summary>
    Private Function FileNameFormat(NameFormat As String, Row As DataRow) As String
        Try
            Dim FileName = NameFormat
            For Each TempColumn As DataColumn In Row.Table.Columns
                Dim value As String = String.Empty
                If Not IsDBNull(Row(TempColumn.Caption)) AndAlso Row(TempColumn.Caption) IsNot Nothing AndAlso Not String.IsNullOrEmpty(Row(TempColumn.Caption)) Then
                    If TempColumn.DataType Is GetType(Date) Then
                        value = CDate(Row(TempColumn.Caption)).ToString("yyyyMMdd")
                    Else
                        value = Row(TempColumn.Caption).ToString()
                    End If
                End If

                ' String.Replace is case-sensitive, so template tokens must be upper case; a token
                ' that matches no column stays in the name as written.
                FileName = FileName.Replace(String.Format("[{0}]", TempColumn.Caption.ToUpper), value)
            Next

            Return FileName

        Catch ex As Exception
            ' Errors are rethrown with the method name as a prefix, so the export handler's
            ' message shows where they came from.
            Throw New Exception(String.Format("FileNameFormat: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Sets CanQuery from the permission entry for the given satellite: index 4 for Zalrevik and
    ''' index 2 for AuditaNet. When no permissions are returned or the call throws, CanQuery keeps
    ''' its previous value.
    ''' </summary>
    Private Sub LoadUserPermissions(Satellite As SatelliteId)
        Try
            Dim tmpUserPermission As New CLS_PermissionBAL

            If Satellite = SatelliteId.Zalrevik Then
                SatellitePermissions = tmpUserPermission.GetUserPermissionsOverZalrevik()
                If SatellitePermissions IsNot Nothing Then
                    CanQuery = SatellitePermissions(4)
                End If
            End If

            If Satellite = SatelliteId.AuditaNet Then
                SatellitePermissions = tmpUserPermission.GetUserPermissionsOverAuditaNet()
                If SatellitePermissions IsNot Nothing Then
                    CanQuery = SatellitePermissions(2)
                End If
            End If
        Catch ex As System.Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Gives one layout per form, satellite and user. Example: form "xGDC260010", Zalrevik (0) and
    ''' initials "AB" give "xGDC2600100AB".
    ''' </summary>
    Private Function GetNameLayout() As String
        Dim TypeLayout = String.Empty
        Return String.Format("{0}{1}{2}", Name, CInt(Satellite), PROCNASA.GLOBAL.gUsuario.Iniciales)
    End Function

    ''' <summary>
    ''' Load checks whether this path exists to decide if a default layout must be saved first. It
    ''' is the current directory, then \Temp\, a "v" prefix and the same parts as GetNameLayout,
    ''' ending for example in \Temp\vxGDC2600100AB.xml.
    ''' </summary>
    Private Function GetPathFileLayout() As String
        Dim TypeLayout = String.Empty
        Return String.Format("{0}{1}v{2}{3}{4}.xml", Environment.CurrentDirectory, "\Temp\", Name, CInt(Satellite), PROCNASA.GLOBAL.gUsuario.Iniciales)
    End Function
End Class
