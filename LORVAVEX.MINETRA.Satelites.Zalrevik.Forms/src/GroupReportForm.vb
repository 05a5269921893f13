' Lists, runs, adds, edits and deletes the report buttons stored for one grouping, which
' AgrupacionId identifies, and passes Anio and Mes to each report as filters. The caller sets
' AgrupacionId, and usually GroupName, Anio and Mes, before the form loads. The Load handler then
' fills the grid through LoadData and the report lookup through LoadReportTable. Each ribbon
' handler reads the focused grid row as a CLS_ButtonInfo and hands it to CLS_Button or
' CLS_Process. After a save or delete, the handler reloads the grid with LoadData. The inherited
' bEnableEvents flag is cleared while a handler runs and restored in its Finally block, so a click
' that arrives mid-operation is ignored.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.eBOOK
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer

''' <summary>
''' Este formulario permite a los usuarios configurar los reportes genericos de las agrupaciones.
''' </summary>
''' <remarks>
''' Este formulario funciona conjuntamente con la forma xGDC210010 la cual es utilizada para pubicar el reporte y Prompt deseado.
''' </remarks>
Public Class GroupReportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Grouping id used as IdConfiguracion both when filtering and when saving buttons. While it is
    ''' 0 or negative, every ribbon handler skips its work and LoadData only shows a warning.
    ''' </summary>
    Private _AgrupacionId As Integer
    ''' <summary>
    ''' Obtiene o Establece el ID de la agrupación seleccionada.
    ''' </summary>
    Public Property AgrupacionId() As Integer
        Get
            Return _AgrupacionId
        End Get
        Set(ByVal value As Integer)
            _AgrupacionId = value
        End Set
    End Property

    ''' <summary>
    ''' Sent to the report as REPORTE.FILTER_RESP02. It is not range-checked, so if it is never set
    ''' the report receives 0.
    ''' </summary>
    Private _Anio As Integer
    ''' <summary>
    ''' Obtiene o Establece el año que sera pasado al reporte por defecto.
    ''' </summary>
    Public Property Anio() As Integer
        Get
            Return _Anio
        End Get
        Set(ByVal value As Integer)
            _Anio = value
        End Set
    End Property

    ''' <summary>
    ''' Sent to the report as REPORTE.FILTER_RESP03. It is not checked to lie between 1 and 12.
    ''' </summary>
    Private _Mes As Integer
    ''' <summary>
    ''' Obtiene o Establece el mes que sera pasado al reporte por defecto.
    ''' </summary>
    Public Property Mes() As Integer
        Get
            Return _Mes
        End Get
        Set(ByVal value As Integer)
            _Mes = value
        End Set
    End Property

    ''' <summary>
    ''' Read only once, for the grid caption during the first load, so it must be set before the
    ''' form is shown. If it is Nothing, String.Format leaves the name empty.
    ''' </summary>
    Private _GroupName As String
    ''' <summary>
    ''' Obtiene o Establece el nombre de la agrupación.
    ''' </summary>
    Public Property GroupName() As String
        Get
            Return _GroupName
        End Get
        Set(ByVal value As String)
            _GroupName = value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene o Establece si se muestra los botones de configuración o no.
    ''' </summary>
    Public Property ShowConfigurationButtons() As Boolean
        Get
            ' Reads only the reports group. The getter stands for both groups only when their
            ' visibility has been changed through this setter, which keeps them in step.
            Return ReportesRibbonPageGroup.Visible
        End Get
        Set(ByVal value As Boolean)
            ReportesRibbonPageGroup.Visible = value
            PlantilasRibbonPageGroup.Visible = value
        End Set
    End Property

    Private Sub xGDC200010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' bStart limits this setup to the first Load, so reloading the form does not fetch the
        ' data again.
        If bStart Then
            bStart = False

            ' Events stay off while the grid and the lookup are bound, so the ribbon handlers
            ' cannot run mid-load. The Finally block turns them back on even when loading throws.
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    Me.Cursor = Cursors.WaitCursor

                    FormNameBarStaticItem.Caption = Name

                    SetProgramMessage("Cargando los reportes de la agrupación...")

                    LoadData()

                    ReportesGridView.ViewCaption = String.Format("Reportes de la agrupación: {0}", GroupName)

                    ' Runs after LoadData. The lookup table it binds is what the add and edit
                    ' dialogs receive as dtReports.
                    LoadReportTable()

                Catch ex As Exception
                    ' A load error is only reported, and the form stays open with whatever was
                    ' bound before the failure.
                    MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    Me.Cursor = Cursors.Default

                    bEnableEvents = True

                    SetProgramMessage("")
                End Try
            End If
        End If

    End Sub

    Private Sub ExecuteReportBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExecuteReportBarButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Try
                Me.Cursor = Cursors.WaitCursor

                ' Filter keys are fixed positions. For example, AgrupacionId 7 with Mes 3 sends
                ' FILTER_RESP01 = 7 and FILTER_RESP03 = 3.
                If AgrupacionId > 0 Then
                    ' The grid is bound to the CLS_ButtonInfo list from LoadData, so the focused
                    ' row casts directly. With no focused row the cast yields Nothing and the
                    ' click does nothing.
                    Dim objButtonInfo As CLS_ButtonInfo = CType(ReportesGridView.GetFocusedRow(), CLS_ButtonInfo)

                    If objButtonInfo IsNot Nothing Then
                        Dim Parametros As Hashtable = New Hashtable
                        Parametros.Add("REPORTE.FILTER_RESP01", AgrupacionId)
                        Parametros.Add("REPORTE.FILTER_RESP02", Anio)
                        Parametros.Add("REPORTE.FILTER_RESP03", Mes)

                        Dim objBtn As CLS_Button = New CLS_Button
                        Dim objProc As CLS_Process = New CLS_Process
                        objProc.ExecuteProcess(objButtonInfo, Parametros)
                    End If
                End If


            Catch ex As Exception
                MessageBox.Show(String.Format("ExecuteReportBarButtonItem_ItemClick: {0}", ex.Message))

            Finally
                SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub AddReportBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddReportBarButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Try
                Me.Cursor = Cursors.WaitCursor

                If AgrupacionId > 0 Then
                    Dim frm As xGDC210010 = New xGDC210010

                    ' The dialog offers the same report list that LoadReportTable bound. If that
                    ' load failed, this value is Nothing.
                    frm.dtReports = ReportNameRepositoryItemLookUpEdit.DataSource

                    Using frm
                        ' Only OK saves anything. Cancelling leaves the stored buttons and the
                        ' grid unchanged.
                        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            ' These values must match the filter in LoadData (ProgramName "Zalrevik",
                            ' ProgramSectionName "Reportes", IdConfiguracion = AgrupacionId), or the
                            ' saved report will not appear in this form's list.
                            Dim objButton As CLS_ButtonInfo = New CLS_ButtonInfo() With {
                                .MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.Report,
                                .IdConfiguracion = AgrupacionId,
                                .OptionTypeId = frm.ReportLookUpEdit.EditValue,
                                .ProcessType = CLS_ButtonInfo.eType.PerformElement,
                                .ProgramName = "Zalrevik",
                                .ProgramSectionName = "Reportes",
                                .Prompt = frm.ButtonNameTextEdit.Text
                            }

                            Dim objBtn As CLS_Button = New CLS_Button()
                            objBtn.Save(objButton)
                            ' The log entry is written only after Save returns. If Save throws,
                            ' the Catch block shows the error and nothing is logged.
                            CLS_BitacoraBAL.PushBitacora("Publicacion de reporte", objButton.Description, "", 0, " OK", "", "")

                            MessageBox.Show("Reporte guardado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            ' Reloads the grid so the new button appears. The new button shows
                            ' only if its saved fields match the LoadData filter.
                            LoadData()

                        End If
                    End Using
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("AddReportBarButtonItem_ItemClick: {0}", ex.Message))

            Finally
                SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub EditBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles EditBarButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Try
                Me.Cursor = Cursors.WaitCursor

                If AgrupacionId > 0 Then
                    Dim objButtonInfo As CLS_ButtonInfo = CType(ReportesGridView.GetFocusedRow(), CLS_ButtonInfo)

                    If objButtonInfo IsNot Nothing Then
                        Dim frm As xGDC210010 = New xGDC210010

                        frm.dtReports = ReportNameRepositoryItemLookUpEdit.DataSource

                        Using frm
                            ' Pre-fills the dialog with the row's current prompt and report, so
                            ' the user changes them instead of retyping.
                            frm.ButtonNameTextEdit.Text = objButtonInfo.Prompt
                            frm.ReportId = objButtonInfo.OptionTypeId

                            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                ' The focused row's own object is updated and saved, so it keeps
                                ' its Id and the fields that were set when it was created.
                                objButtonInfo.Prompt = frm.ButtonNameTextEdit.Text
                                objButtonInfo.OptionTypeId = frm.ReportLookUpEdit.EditValue

                                Dim objBtn As CLS_Button = New CLS_Button()
                                objBtn.Save(objButtonInfo)

                                MessageBox.Show("Reporte guardado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                LoadData()

                            End If
                        End Using
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("EditBarButtonItem_ItemClick: {0}", ex.Message))

            Finally
                SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub DeleteBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeleteBarButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Try
                Me.Cursor = Cursors.WaitCursor

                ' AndAlso skips the confirmation when AgrupacionId is not positive. The row is
                ' read only after the user answers Yes.
                If AgrupacionId > 0 AndAlso MessageBox.Show("¿Confirma que desea eliminar el reporte seleccionado?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim objButtonInfo As CLS_ButtonInfo = CType(ReportesGridView.GetFocusedRow(), CLS_ButtonInfo)

                    If objButtonInfo IsNot Nothing Then
                        Dim objBtnBAL As CLS_Button = New CLS_Button()

                        ' Deletion is by Id alone, and no other field of the row is used.
                        objBtnBAL.Delete(objButtonInfo.Id)

                        ' Reloads before the success message, so the grid already lacks the
                        ' deleted row when the message appears.
                        LoadData()

                        MessageBox.Show("Reporte borrado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("DeleteBarButtonItem_ItemClick: {0}", ex.Message))

            Finally
                SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub LoadData()
        Try
            If AgrupacionId > 0 Then
                Dim objBtnBAL As CLS_Button = New CLS_Button()
                ' The filter uses the same ProgramName, ProgramSectionName and IdConfiguracion
                ' values that the add handler stores. RefreshDataSource then redraws the grid with
                ' the new list.
                ReportesGridControl.DataSource = objBtnBAL.FindBy(New CLS_ButtonInfo() With {.ProgramName = "Zalrevik", .ProgramSectionName = "Reportes", .IdConfiguracion = AgrupacionId})
                ReportesGridControl.RefreshDataSource()

            Else
                ' Shown when the form is opened without a positive AgrupacionId. The grid keeps
                ' its previous data source.
                MessageBox.Show("Debe especificar el id de la agrupación.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("LoadData: {0}", ex.Message))
        End Try
    End Sub

    Private Sub LoadReportTable()
        Try
            Dim objReportBAL As CLS_ReportBAL = New CLS_ReportBAL()
            Dim dt As DataTable = objReportBAL.GetSimpleHelpTable

            ' If the table is Nothing, the lookup keeps its earlier binding, and the add and edit
            ' dialogs receive that earlier source.
            If dt IsNot Nothing Then
                ' Column 0 is taken as the report id and column 1 as its display name. A table
                ' with fewer than two columns throws, and the Catch block shows the error.
                ReportNameRepositoryItemLookUpEdit.DisplayMember = dt.Columns(1).ColumnName
                ReportNameRepositoryItemLookUpEdit.ValueMember = dt.Columns(0).ColumnName
                ReportNameRepositoryItemLookUpEdit.DataSource = dt
            End If
        Catch ex As Exception
            ' Errors here do not stop the form. The lookup is simply left unbound, and the grid's
            ' report column has no names to show.
            MessageBox.Show(String.Format("LoadReportTable: {0}", ex.Message))
        End Try
    End Sub

    Private Sub PlantillasBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PlantillasBarButtonItem.ItemClick
        Try
            MessageBox.Show("Este proceso generará plantillas de polizas ¿Confirma que desea continuar?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
