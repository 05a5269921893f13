' Loads the import form and handles its interaction. At load it prepares the grid layouts and
' creates two background callbacks. Later, a search button runs the monthly summary on the first
' callback. Changing the focused grouping row runs a document search on the second, whose results
' come back through Callback_GralCallBack2. Each handler clears bEnableEvents at its start so
' re-entrant events are ignored, and sets it again in a Finally block or in the callback. Ribbon
' items pass the rows ticked in TempGridCheckMarkSelection to modal dialogs.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports System.IO
Imports System.Text
Imports System.Threading
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports System.Threading.Thread
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.PLD
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.eFacturas
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA.Controls
Imports DevExpress.Pdf
Imports DevExpress.Utils

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
Partial Public Class ZalrevikImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Handles each response that callback2 raises for the SearchData thread. StepCustom picks the
    ''' action: ERROR restores the UI and shows the error, MESSAGE forwards progress text, and
    ''' FINISHED merges the results and rebinds the grid. Any other value does nothing.
    ''' </summary>
    Private Sub Callback_GralCallBack2(sender As Object, e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "ERROR"
                    SetProgramMessage(String.Empty)
                    LoadingSplash.Hide()
                    MessageBox.Show(String.Format("El proceso terminó con error: {0}", e.Response.MssgError), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Events and the pivot grid are re-enabled here because FocuserRowChanged
                    ' disabled both before starting the thread; without this the form would stay
                    ' locked after a failed search.
                    Me.bEnableEvents = True
                    Me.FormCtrL_GeneralAgrupaciones.PivotGridControl1.Enabled = True
                Case "MESSAGE"
                    SetProgramMessage(e.Response.StrValue)
                Case "FINISHED"
                    Try
                        ' The grid is unbound first and is rebound below only when rows exist and
                        ' groupings are selected; otherwise it stays empty.
                        ImportGrid2Control1.DataSource = Nothing

                        If FormCtrL_GeneralAgrupaciones.AgrupacionIdList.Count = 0 Then
                            Me.EmployeesEspiritBarButtonItem.Enabled = False
                        End If
                        ' The result is read as a dictionary with the keys NOMBRES_IMPUESTOS,
                        ' FACTURAS_IMPUESTOS, VIGENTES_LIST and CANCELADOS_LIST. A missing key, or
                        ' a result that is not a dictionary, throws; the exception reaches the
                        ' outer Catch and is shown in a message box.
                        Dim dic As Dictionary(Of String, Object) = TryCast(e.Response.Obj, Dictionary(Of String, Object))
                        ' Merge combines the new tax rows with those already held in the form's
                        ' tables instead of replacing them.
                        dtNombresImpuestos.Merge(TryCast(dic("NOMBRES_IMPUESTOS"), DataTable))
                        dtFacturasImpuestos.Merge(TryCast(dic("FACTURAS_IMPUESTOS"), DataTable))
                        If dtNombresImpuestos IsNot Nothing Then
                            If dtNombresImpuestos.Rows.Count > 0 Then
                                ' Each tax name in column IMP becomes a decimal unbound column
                                ' with currency display and a summed footer. Its values come from
                                ' ImportGrid1View_CustomUnboundColumnData.
                                For Each r As DataRow In dtNombresImpuestos.Rows
                                    Dim ColumnName As String = r("IMP").ToString()
                                    Dim indexgrid As Integer = 0
                                    ' Columns are searched from last to first for one with the
                                    ' same field name. For example, a match at absolute index 7
                                    ' gives indexgrid 7, and that column is removed before being
                                    ' added again, so repeated searches do not duplicate it.
                                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In ImportGrid1View.Columns.Reverse()
                                        If ColumnName = c.FieldName Then
                                            indexgrid = c.AbsoluteIndex
                                            Exit For
                                        End If
                                    Next

                                    ' Zero doubles as "not found", so a matching column at
                                    ' absolute index 0 is never removed.
                                    If indexgrid <> 0 Then
                                        ImportGrid1View.Columns.RemoveAt(indexgrid)
                                    End If
                                    Dim ColumnaNueva As GridColumn = ImportGrid1View.Columns.AddField(ColumnName)
                                    ColumnaNueva.Name = ColumnName
                                    ColumnaNueva.Caption = ColumnName
                                    ColumnaNueva.Visible = True
                                    ColumnaNueva.FieldName = ColumnName
                                    ColumnaNueva.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                                    ColumnaNueva.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                    ColumnaNueva.DisplayFormat.FormatString = "c2"
                                    ColumnaNueva.SummaryItem.FieldName = ColumnaNueva.FieldName
                                    ColumnaNueva.SummaryItem.DisplayFormat = "{0:C}"
                                    ColumnaNueva.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.[Sum]
                                    AddHandler Me.ImportGrid1View.CustomUnboundColumnData, AddressOf Me.ImportGrid1View_CustomUnboundColumnData
                                    columnasNuevas.Add(ColumnaNueva.FieldName)
                                Next
                            End If
                        End If

                        ' New valid and cancelled documents are appended to the form's running
                        ' lists, so rows from earlier searches in the session are kept alongside
                        ' them.
                        Dim VigeNewList As List(Of CLS_gMaestraInfo) = TryCast(dic("VIGENTES_LIST"), List(Of CLS_gMaestraInfo))
                        Dim CancNewList As List(Of CLS_gMaestraInfo) = TryCast(dic("CANCELADOS_LIST"), List(Of CLS_gMaestraInfo))

                        If VigeNewList IsNot Nothing Then
                            If VigeNewList.Count > 0 Then
                                m_gMaestraVigeList.AddRange(VigeNewList)
                            End If
                        End If

                        If CancNewList IsNot Nothing Then
                            If CancNewList.Count > 0 Then
                                m_gMaestraCancList.AddRange(CancNewList)
                            End If
                        End If

                        ' m_gMaestraList is rebuilt from the running lists on every finish. An
                        ' empty EstatusList counts as all statuses, so both kinds are included
                        ' when no status is chosen.
                        Me.m_gMaestraList = New List(Of CLS_gMaestraInfo)
                        If m_gMaestraVigeList IsNot Nothing Then
                            If m_gMaestraVigeList.Count > 0 Then
                                If FormCtrL_GeneralAgrupaciones.EstatusList.Count = 0 OrElse FormCtrL_GeneralAgrupaciones.EstatusList.Contains("Vigente") Then
                                    ' Only valid documents with a positive ID are kept. FindAll
                                    ' returns a new list, so the AddRange below leaves
                                    ' m_gMaestraVigeList unchanged.
                                    m_gMaestraList = m_gMaestraVigeList.FindAll(Function(x) x.ID > 0)
                                End If
                            End If
                        End If

                        If m_gMaestraCancList IsNot Nothing Then
                            If m_gMaestraCancList.Count > 0 Then
                                If FormCtrL_GeneralAgrupaciones.EstatusList.Count = 0 OrElse FormCtrL_GeneralAgrupaciones.EstatusList.Contains("Cancelado") Then
                                    ' Cancelled documents skip the ID filter. When "Vigente" is
                                    ' excluded, m_gMaestraList is still the empty list created
                                    ' above, so only cancelled rows remain.
                                    m_gMaestraList.AddRange(m_gMaestraCancList)
                                End If
                            End If
                        End If

                        ' Sorting by ID fixes the row order within each grouping, because the
                        ' per-grouping FindAll below keeps this order.
                        m_gMaestraList.Sort(Function(x, y) x.ID.CompareTo(y.ID))

                        If m_gMaestraList IsNot Nothing AndAlso m_gMaestraList.Count > 0 AndAlso FormCtrL_GeneralAgrupaciones.AgrupacionIdList IsNot Nothing AndAlso FormCtrL_GeneralAgrupaciones.AgrupacionIdList.Count > 0 Then
                            Me.Cursor = Cursors.WaitCursor
                            Dim Origen As String = String.Empty
                            ' Ticked rows are cleared because the grid is about to be bound to a
                            ' different list.
                            Me.TempGridCheckMarkSelection.ClearSelection()

                            Dim tempList As New List(Of CLS_gMaestraInfo)

                            ' List.Reverse works in place, so the list returned by
                            ' AgrupacionIdList is itself reordered. The rows of the grouping that
                            ' was last in that list are added first.
                            FormCtrL_GeneralAgrupaciones.AgrupacionIdList.Reverse()

                            For Each Id As Integer In FormCtrL_GeneralAgrupaciones.AgrupacionIdList
                                Dim list As List(Of CLS_gMaestraInfo) = m_gMaestraList.FindAll(Function(x) x.AgrupacionId = Id)

                                If list IsNot Nothing Then
                                    If list.Count > 0 Then
                                        For Each Item As CLS_gMaestraInfo In list
                                            ' The employees button is set on every row, so its
                                            ' final state follows the last row processed. It stays
                                            ' enabled only if that row's trimmed Origen is
                                            ' "Recibos de Nómina" and its TipoComprobante is
                                            ' exactly "egreso".
                                            If Item.Origen.Trim() = "Recibos de Nómina" AndAlso String.Equals(Item.TipoComprobante, "egreso") Then
                                                Me.EmployeesEspiritBarButtonItem.Enabled = True
                                            Else
                                                Me.EmployeesEspiritBarButtonItem.Enabled = False
                                            End If

                                            ' SeConvirtioMXN marks rows whose amounts already went
                                            ' through ToCurrency. Rows stay in the running lists
                                            ' across searches, and the flag keeps their amounts
                                            ' from being converted again.
                                            If Item.SeConvirtioMXN = False Then
                                                Item.Total = ToCurrency(Item.Total, Item)
                                                Item.Subtotal = ToCurrency(Item.Subtotal, Item)
                                                Item.Iva = ToCurrency(Item.Iva, Item)
                                                Item.Descuento = ToCurrency(Item.Descuento, Item)
                                                Item.SeConvirtioMXN = True
                                            End If

                                            tempList.Add(Item)
                                            ' Origen keeps the origin of the last row added, and
                                            ' that origin selects the grid layout below.
                                            Origen = Item.Origen
                                            Dim tipoComprobante As String = Item.TipoComprobante.Trim().ToUpper()

                                        Next

                                    End If
                                End If
                            Next

                            ' With no rows processed, Origen stays empty and the current layout is
                            ' kept.
                            If Not String.IsNullOrEmpty(Origen) Then
                                Me.VerifyGridLayout(Origen)
                            End If

                            Me.ImportGrid2Control1.DataSource = tempList
                            Me.ImportGrid1View.ExpandAllGroups()
                        End If
                        'OCULTAR IMPORT ESPIRIT
                        If CurrentSettings.ImportEspirit Then
                            ' With ImportEspirit on, only the employees item becomes visible; the
                            ' export item keeps the visibility it already has.
                            Me.EmployeesEspiritBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        Else
                            Me.ExportEspiritBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                            Me.EmployeesEspiritBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        End If
                    Catch ex As Exception
                        ' Passes the exception to the outer Catch, which shows it; this inner
                        ' Finally runs first and restores the form state.
                        Throw ex
                    Finally
                        ' Runs after success or failure of FINISHED and releases what
                        ' FocuserRowChanged locked: events, the pivot grid and the splash.
                        bEnableEvents = True
                        SetProgramMessage(String.Empty)
                        'El PivotGrid se habilita hasta que se carguen las fechas
                        Me.FormCtrL_GeneralAgrupaciones.PivotGridControl1.Enabled = True
                        LoadingSplash.Hide()
                    End Try
            End Select
        Catch ex As Exception
            ' Catches failures from any branch, including those rethrown from FINISHED.
            SetProgramMessage(String.Empty)
            LoadingSplash.Hide()
            MessageBox.Show(String.Format("Callback_GralCallBack2: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.bEnableEvents = True
        Finally
            ' Resets the cursor after every response, MESSAGE updates included.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs while events are blocked. Both callbacks and the splash are created here, and
    ''' FocuserRowChanged and SearchSimpleButton_Click use them, so a search depends on this having
    ''' succeeded.
    ''' </summary>
    Private Sub xGDC490010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Me.ExportEspiritBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                Me.EmployeesEspiritBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                ' The SINF item is shown only for a positive session id; otherwise it keeps its
                ' designer visibility.
                If SesionId > 0 Then
                    Me.SelectSINFBarButtonItem.Visibility = BarItemVisibility.Always
                End If

                SetProgramMessage("Cargando información")
                ' This selector supplies the ticked rows that the ribbon actions and
                ' Callback_GralCallBack2 use.
                TempGridCheckMarkSelection = New GridCheckBoxRowSelector(ImportGrid1View)
                Me.FormNameBarStaticItem.Caption = Me.Name
                Me.LoadActualDate()
                Me.LoadUserPermissions()

                ' Makes sure a saved layout exists for each origin, then restores the Clientes
                ' layout as the starting view. Any error in this block is swallowed, so a layout
                ' problem does not stop the form from loading.
                Try
                    Dim clsLayout As New CLS_xtraGridControl

                    If Not (System.IO.File.Exists(String.Format("{0}", GetPathFileLayout("Clientes")))) Then
                        ' Clientes and Proveedores start as copies of the view's current layout.
                        clsLayout.SaveDevexpressLayout(GetNameLayout("Clientes"), Me.ImportGrid1View)
                    End If
                    If Not (System.IO.File.Exists(String.Format("{0}", GetPathFileLayout("Proveedores")))) Then
                        clsLayout.SaveDevexpressLayout(GetNameLayout("Proveedores"), Me.ImportGrid1View)
                    End If
                    If Not (System.IO.File.Exists(String.Format("{0}", GetPathFileLayout("Recibos de Nómina")))) Then
                        Dim xmlByteArray As Byte() = Encoding.UTF8.GetBytes(My.Resources.Recibol)
                        Dim xmlMemoryStream As New MemoryStream(xmlByteArray)
                        xmlMemoryStream.Seek(0, SeekOrigin.Begin)
                        Me.ImportGrid1View.RestoreLayoutFromStream(xmlMemoryStream)
                        ' The payroll layout comes from the Recibol resource XML. It stays on the
                        ' view until the Clientes layout is restored below.
                        clsLayout.SaveDevexpressLayout(GetNameLayout("Recibos de Nómina"), Me.ImportGrid1View)

                    End If

                    clsLayout.RestoreDevexpressLayout(GetNameLayout("Clientes"), Me.ImportGrid1View)
                    Me.ImportGrid1View.BestFitColumns()

                Catch
                End Try
                ' LoadSettingsSatellite runs outside the layout Try, so its failures reach the
                ' outer Catch and are shown with the stack trace.
                LoadSettingsSatellite()

                ' callback carries the monthly summary search and callback2 the document search;
                ' each handler is attached once here.
                callback = New CLS_BackgroundCallBack()
                AddHandler callback.GralCallBack, AddressOf Callback_GralCallBack
                callback2 = New CLS_BackgroundCallBack()
                AddHandler callback2.GralCallBack, AddressOf Callback_GralCallBack2
                LoadingSplash = New CTRL_LoadingSplash(Me)
            Catch ex As Exception
                MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                SetProgramMessage("")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs its body only on the first activation that finds bStart set. It only clears bStart and
    ''' toggles bEnableEvents.
    ''' </summary>
    Private Sub xGDC490010_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bStart Then
            bStart = False
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    bStart = False
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only switches to the wait cursor and back; closing is not cancelled here.
    ''' </summary>
    Private Sub xGDC490010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Me.Cursor = Cursors.WaitCursor
            Catch ex As Exception
                MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                SetProgramMessage("")
            End Try
        End If
    End Sub

#Region "CTRL_GeneralAgrupaciones"

    ''' <summary>
    ''' Starts a background document search for the focused grouping row. If callback2's thread is
    ''' still running, the event is ignored, so one search runs at a time. It does not check
    ''' bEnableEvents; Callback_GralCallBack2 restores the flag and the pivot grid on ERROR or
    ''' FINISHED.
    ''' </summary>
    Private Sub FormCtrL_GeneralAgrupaciones_FocuserRowChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FormCtrL_GeneralAgrupaciones.FocuserRowChanged
        Try
            If callback2.ThreadToRun IsNot Nothing Then
                If callback2.ThreadToRun.IsAlive Then
                    Exit Sub
                End If
            End If

            bEnableEvents = False
            ' Bloqueo de Pivot Grid mientras recalcula las sumatorias
            Me.FormCtrL_GeneralAgrupaciones.PivotGridControl1.Enabled = False
            LoadingSplash.Show("Espere un momento", "Cargando comprobantes del mes y año seleccionado...")

            ' Form state is copied into locals before the thread starts. The lambda captures these
            ' locals, so SearchData gets the values present now; the lists are held by reference.
            Dim SearchText As String = Me.OrigenLabelControl.Text
            Dim IdList As List(Of Integer) = Me.FormCtrL_GeneralAgrupaciones.AgrupacionIdList
            Dim SearchOption As Integer = AnioSeleccionado
            Dim SearchFilter As String = MesSeleccionado
            Dim Settings As GeneralSettings = CurrentSettings
            Dim OrigenList As List(Of OrigenStruct) = Me.OrigenesConsultados
            Dim Agrupaciones As List(Of CLS_AgrupacionesInfo) = Me.AgrupacionesList

            Call SetProgramMessage("Cargando comprobantes del mes y año seleccionado...")
            callback2.RunMethod(New Thread(Sub() SearchData(SearchText, IdList, Agrupaciones, OrigenList, Settings, SearchOption, SearchFilter)))

        Catch ex As Exception
            ' Restores event handling when the search could not be started.
            bEnableEvents = True
            MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Validates the year and month and stores them in AnioSeleccionado and MesSeleccionado, which
    ''' the document search reads later. It then runs SearchMonthlySummary on callback's thread. On
    ''' success this method leaves events and the pivot grid disabled.
    ''' </summary>
    Private Sub SearchSimpleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False

            Try

                If callback.ThreadToRun IsNot Nothing Then

                    If callback.ThreadToRun.IsAlive Then
                        Exit Sub
                    End If
                End If

                ' Years before 2011 are rejected; for example, 2010 shows the message and returns
                ' with events re-enabled.
                If Convert.ToInt32(Me.AnioSpinEdit.EditValue) < 2011 Then
                    MessageBox.Show("Debe establecer un año superior al 2010.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bEnableEvents = True
                    Exit Sub
                End If

                If Me.MonthComboBoxEdit.SelectedItem Is Nothing OrElse String.IsNullOrEmpty(Me.MonthComboBoxEdit.SelectedItem.ToString()) Then
                    MessageBox.Show("Debe establecer un mes.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bEnableEvents = True
                    Exit Sub
                End If

                Me.LoadingSplash.Show("Espere un momento", "Cargando resumen mensual...")

                Me.MesSeleccionado = Me.MonthComboBoxEdit.SelectedItem.ToString()
                Me.AnioSeleccionado = Convert.ToInt32(Me.AnioSpinEdit.EditValue)

                Dim Year As Integer = AnioSeleccionado
                ' The month number is the item's position in the combo list plus one, so the third
                ' item gives 3.
                Dim Month As Integer = MonthComboBoxEdit.Properties.Items.IndexOf(MesSeleccionado) + 1
                ' The origin label text is the search key here and the search text in
                ' FocuserRowChanged.
                Dim Key As String = OrigenLabelControl.Text

                Me.FormCtrL_GeneralAgrupaciones.PivotGridControl1.Enabled = False
                Me.SetProgramMessage("Cargando resumen mensual...")
                callback.RunMethod(New Thread(Sub() SearchMonthlySummary(CurrentSettings.m_gMaestraBAL, Year, Month, Key)))

            Catch ex As Exception
                bEnableEvents = True
                MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        End If
    End Sub

#Region "Ribbon Menu"
    ''' <summary>
    ''' Empty selections are reported by throwing, so the message comes from the Catch and the
    ''' Finally still restores events and the cursor.
    ''' </summary>
    Private Sub CreateGroupBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CreateGroupBarButtonItem.ItemClick
        Try

            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor

                If TempGridCheckMarkSelection Is Nothing Then
                    Throw New Exception("Debe seleccionar al menos un Comprobante para hacer el Grupo.")
                End If

                If TempGridCheckMarkSelection.SelectedCount <= 0 Then
                    Throw New Exception("Debe seleccionar al menos un Comprobante para hacer el Grupo.")
                End If

                Dim rowList As New List(Of CLS_gMaestraInfo)

                For i As Integer = 0 To TempGridCheckMarkSelection.SelectedCount - 1
                    ' TryCast yields Nothing for a row that is not CLS_gMaestraInfo, and that
                    ' Nothing is still added.
                    rowList.Add(TryCast(TempGridCheckMarkSelection.GetSelectedRow(i), CLS_gMaestraInfo))
                Next

                If rowList.Count > 0 Then
                    Using nGroup As New GroupCreationForm
                        nGroup.gMaestraList = rowList
                        ' The month is the selected index plus one, the same numbering
                        ' SearchSimpleButton_Click uses.
                        nGroup.MesProceso = MonthComboBoxEdit.SelectedIndex + 1
                        nGroup.AnioProceso = Convert.ToInt32(AnioSpinEdit.EditValue)
                        nGroup.ShowDialog()
                    End Using
                    ' The selection is cleared after the dialog closes, whatever its result.
                    TempGridCheckMarkSelection.ClearSelection()
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ShowGroupsBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowGroupsBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Using nGroups As New GroupsListForm
                    ' Events stay blocked until the modal groups list closes.
                    nGroups.ShowDialog()
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format("VerGruposBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub ChangeClasificationBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ChangeClasificationBarButtonItem.ItemClick
        If bEnableEvents Then
            ' Inside this If, Not bEnableEvents is always False, so events are blocked as in the
            ' other handlers.
            bEnableEvents = Not bEnableEvents
            Me.Cursor = Cursors.WaitCursor

            Try
                ' With no rows ticked nothing happens and no message is shown.
                If TempGridCheckMarkSelection IsNot Nothing Then
                    If TempGridCheckMarkSelection.SelectedCount > 0 Then
                        Dim rowList As New List(Of CLS_gMaestraInfo)
                        For i As Integer = 0 To TempGridCheckMarkSelection.SelectedCount - 1
                            rowList.Add(TryCast(TempGridCheckMarkSelection.GetSelectedRow(i), CLS_gMaestraInfo))
                        Next
                        If rowList.Count > 0 Then
                            Using ChangeClas As New ChangeGroupForm
                                ChangeClas.gMaestraInfoList = rowList
                                ChangeClas.ShowDialog()

                            End Using
                            TempGridCheckMarkSelection.ClearSelection()
                        End If
                    End If
                End If


            Catch ex As Exception
                MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try


        End If
    End Sub

    Private Sub ChangeMonthOrYearBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ChangeMonthOrYearBarButtonItem.ItemClick


        If bEnableEvents Then
            bEnableEvents = Not bEnableEvents
            Me.Cursor = Cursors.WaitCursor

            Try
                If TempGridCheckMarkSelection IsNot Nothing Then
                    If TempGridCheckMarkSelection.SelectedCount > 0 Then
                        ' Nothing changes unless the user confirms with Yes.
                        If MessageBox.Show("Confirma que desea mover los registros seleccionados a otro ejercicio?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            Dim rowList As New List(Of CLS_gMaestraInfo)
                            For i As Integer = 0 To TempGridCheckMarkSelection.SelectedCount - 1
                                rowList.Add(TryCast(TempGridCheckMarkSelection.GetSelectedRow(i), CLS_gMaestraInfo))
                            Next
                            If rowList.Count > 0 Then
                                Using ChangeDate As New ChangeYearForm
                                    ChangeDate.gMaestraList = rowList
                                    ChangeDate.ShowDialog()
                                End Using
                                ' ReloadData runs after the dialog closes, whatever its result, so
                                ' the grid reflects rows moved to another period.
                                ReloadData()
                            End If
                        End If

                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try


        End If
    End Sub

#End Region

End Class
End Namespace
