' Handlers for a form that imports CFDI XML files, either one at a time, from a chosen folder, or
' from the configured folders and optionally the database, and shows the results in
' ValidatedFilesGridControl. Each handler checks bEnableEvents, clears it while it works and sets
' it back to True in its Finally block, so a click that arrives during work is ignored. Loading
' creates the splash manager, loads company and import settings, then runs the search through
' SearchBarButtonItem.PerformClick. Results are rows of m_DataSource, a table that is recreated
' and rebound before each single-file or folder import. When IsAutomatic is set, errors are not
' shown and the form closes and disposes itself after loading or searching.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.SharedLayer
Imports System.IO
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Partial Public Class XmlImportForm

    Inherits eBookGeneralRibbonForm

#Region "Atributos"


#End Region
#Region "Inicializacion del formulario"

    ''' <summary>
    ''' Runs only when both bStart and bEnableEvents are True, and the Finally block sets both back
    ''' to True, so a later Load event can run this setup again.
    ''' </summary>
    Private Sub xGDC110010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Created before any handler runs, because every Finally block below reads
        ' IsSplashFormVisible and the import handlers call ShowWaitForm.
        SplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(New Form, GetType(CoreFoundation.WaitForm1), True, True, False)
        LoadCompanyConfig_()
        ' If the company configuration step left the form disposed, the rest of the load is
        ' skipped.
        If IsDisposed Then Exit Sub
        If (bStart) Then
            bStart = False
            If (bEnableEvents) Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                ' IsMisatix is set only here, from the license serial, and otherwise stays
                ' False.
                If PROCNASA.GLOBAL.CONFIG.LicenseSerial.Contains("PACC-AR00-0000-000") Then
                    IsMisatix = True
                End If
                SetProgramMessage("Cargando módulo.")
                FormNameBarStaticItem.Caption = Me.Name
                Try
                    ' Exit Sub inside the Try still runs the Finally block, so the flags are
                    ' restored and, in automatic mode, the form is also closed and disposed there.
                    If (GetXmlFromBD AndAlso Not VerifyServerConfig()) Then
                        Close()
                        Exit Sub
                    End If
                    EmpresasProjectsConfig = xGDC460010.CargarConfiguracionMultiempresa()
                    LoadImportOptions()
                    ' Events are enabled again before the click because
                    ' SearchBarButtonItem_ItemClick does nothing while bEnableEvents is False.
                    bEnableEvents = True
                    SearchBarButtonItem.PerformClick()
                Catch ex As Exception
                    If Not IsAutomatic Then
                        MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                    ' Set only after the initial search has run, so that search downloads from the
                    ' database only in automatic mode or when the flag was already True.
                    AllowFindXmlInDB = True
                    ' The search handler also closes and disposes the form in automatic mode, so
                    ' by this point the form may already be closed.
                    If IsAutomatic Then
                        Close()
                        Dispose()
                    End If
                End Try
            End If
        End If

    End Sub

#End Region

#Region "Importación del archivo XML Individual solicitado"

    Private Sub ImportXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportXMLBarButtonItem.ItemClick
        If (bEnableEvents) Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")
            Try
                ' A cancelled or empty selection skips the import, while the Finally block still
                ' restores the flags and the cursor.
                Dim sFileName As String = CLS_FileAccess.PerformOpenFileDialog("Importacion de xml", "xml files (*.xml)|*.xml", ".xml")
                If Not String.IsNullOrWhiteSpace(sFileName) Then
                    If MessageBox.Show("Desea Importar el archivo XML seleccionado ?" & vbCrLf & sFileName.Trim, "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        SplashScreenManager.ShowWaitForm()
                        SplashScreenManager.SetWaitFormCaption("Obteniendo información")
                        SplashScreenManager.SetWaitFormDescription("Validando xml...")
                        Dim sPathOrigen = ImportErrorPathButtonEdit.Text
                        Dim sPathDestino = ImportProcesedPathButtonEdit.Text
                        ' The importer uses the system connection string and branch 0, and it
                        ' exposes its results through dtMaestra, dtBitacora and dtResumen.
                        Dim oImportarCFDI As New Importacion.CLS_ImportarCFDIv2(PROCNASA.GLOBAL.CONFIG.SystemConnectionString) With {.IDSucursal = 0} 'IDSucursal
                        Dim lista As New List(Of String)
                        lista.Add(sFileName)
                        ' The grid gets a fresh table before importing, so the previous results
                        ' are cleared even if the import then fails.
                        Me.m_DataSource = CreateSourceTable()
                        Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource
                        ' StartImport returns a non-empty string on error; rethrowing it sends the
                        ' text to the Catch message box and leaves the grid empty.
                        Dim ImportResult As String = oImportarCFDI.StartImport(Me.OverWriteCheckEdit.Checked, lista)
                        If Not String.IsNullOrWhiteSpace(ImportResult) Then
                            Throw New Exception(ImportResult)
                        End If
                        ' When the importer produced no rows, each table falls back to the
                        ' matching shared schema table from TablesSchemas, so the row-count checks
                        ' below read the same way in both cases.
                        Dim DtMaestra As DataTable = If(oImportarCFDI.dtMaestra.Rows.Count > 0,
                                                oImportarCFDI.dtMaestra,
                                                ImportCore.Import.TablesSchemas.gMaestra)
                        Dim dtBitacora As DataTable = If(oImportarCFDI.dtBitacora.Rows.Count > 0,
                                                oImportarCFDI.dtBitacora,
                                                ImportCore.Import.TablesSchemas.gBitacora)
                        Dim dtResumen As DataTable = If(oImportarCFDI.dtResumen.Rows.Count > 0,
                                                oImportarCFDI.dtResumen,
                                                ImportCore.Import.TablesSchemas.ResumenImport)
                        ' Only one file is passed to the importer, so the first log row is the one
                        ' that describes it.
                        Dim Bitacora As DataRow = Nothing
                        If (Not dtBitacora Is Nothing AndAlso dtBitacora.Rows.Count > 0) Then
                            Bitacora = dtBitacora.Rows(0)
                        End If
                        If (Not DtMaestra Is Nothing AndAlso DtMaestra.Rows.Count > 0) Then
                            ' Finds the master row whose UUID matches the log row; for a log UUID
                            ' of ABC the filter is UUID = 'ABC', and only the first match is
                            ' shown.
                            Dim RxMaestra As DataRow() = DtMaestra.Select(String.Format("UUID = '{0}'", Bitacora("UUID")))
                            If Not IsDBNull(RxMaestra) AndAlso RxMaestra.Length > 0 Then
                                Dim Maestra As DataRow = RxMaestra(0)
                                ' Most columns come from the master row; FullFileName, FileName,
                                ' ResultMessage, IdBitacora (from NUM_DOC) and IdgMaestra come
                                ' from the log row, and a few grid columns have different names,
                                ' such as uuid from UUID and XML from Xml.
                                Dim NewRow As DataRow = Me.m_DataSource.NewRow()
                                NewRow("FechaFacturacion") = Maestra("FechaFacturacion")
                                NewRow("FechaTimbrado") = Maestra("FechaTimbrado")
                                NewRow("IsValid") = Maestra("IsValid")
                                NewRow("Origen") = Maestra("Origen")
                                NewRow("uuid") = Maestra("UUID")
                                NewRow("Serie") = Maestra("Serie")
                                NewRow("RFCEmisor") = Maestra("RFCEmisor")
                                NewRow("RFCReceptor") = Maestra("RFCReceptor")
                                NewRow("RazonSocialEmisor") = Maestra("RazonSocialEmisor")
                                NewRow("RazonSocialReceptor") = Maestra("RazonSocialReceptor")
                                NewRow("Subtotal") = Maestra("Subtotal")
                                NewRow("FullFileName") = Bitacora("FullFileName")
                                NewRow("Iva") = Maestra("Iva")
                                NewRow("Total") = Maestra("Total")
                                NewRow("XML") = Maestra("Xml")
                                NewRow("Folio") = Maestra("Folio")
                                NewRow("TipoComprobante") = Maestra("TipoComprobante")
                                NewRow("ResultMessage") = Bitacora("Message")
                                NewRow("FileName") = Bitacora("FileName")
                                NewRow("IdBitacora") = Bitacora("NUM_DOC")
                                NewRow("Anio") = Maestra("Anio")
                                NewRow("Mes") = Maestra("Mes")
                                NewRow("Moneda") = Maestra("Moneda")
                                NewRow("TipoCambio") = Maestra("TipoCambio")
                                NewRow("Sucursal") = Maestra("Sucursal")
                                NewRow("Version") = Maestra("Version")
                                NewRow("FormaDePago") = Maestra("FormaDePago")
                                NewRow("MetodoDePago") = Maestra("MetodoDePago")
                                NewRow("IdgMaestra") = Bitacora("IdgMaestra")
                                NewRow("Cancelado") = Maestra("Cancelado")
                                Me.m_DataSource.Rows.Add(NewRow)
                                Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource
                            End If

                        ElseIf (Not dtResumen Is Nothing AndAlso dtResumen.Rows.Count > 0) Then
                            ' With no master rows, the summary row still gives the grid a UUID and
                            ' the result text, so a file that did not reach the master table still
                            ' appears with its outcome.
                            Dim SummaryRow As DataRow = dtResumen.Rows(0)
                            Dim NewRow As DataRow = Me.m_DataSource.NewRow()
                            NewRow("uuid") = SummaryRow("UUID")
                            NewRow("FullFileName") = Bitacora("FullFileName")
                            NewRow("FileName") = Bitacora("FileName")
                            NewRow("ResultMessage") = SummaryRow("Resultado")
                            Me.m_DataSource.Rows.Add(NewRow)
                            Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource
                        End If

                    End If
                End If 'Si selecciono el xml IF
            Catch ex As Exception
                MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                SetProgramMessage("")
                ' The wait form is closed only when it is showing, because it is never shown if
                ' the user cancels the file dialog or answers No.
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

#End Region

#Region "Seleccion de archivos en un directorio para ser validados y listados"

    ''' <summary>
    ''' Imports every file of a chosen folder through GetDirectoryFiles, after clearing the grid.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If (bEnableEvents) Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' The grid is cleared before the folder dialog opens, so cancelling it also leaves
                ' the grid empty.
                Me.m_DataSource = CreateSourceTable()
                Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource
                Dim sDirectory As String = CLS_Directory.SelectPath()
                If Not String.IsNullOrEmpty(sDirectory) Then
                    If MessageBox.Show("Desea Importar de la carpeta seleccionada ?" & vbCrLf & sDirectory.Trim, "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        ' Called with False here, while the search passes True; the third argument
                        ' is 0 in both cases.
                        GetDirectoryFiles(sDirectory, False, 0)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                SetProgramMessage("")
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

#End Region

#Region "Proceso de Importacion de los archivos XML previamente validados -- Formulario validador"

    ''' <summary>
    ''' Reads the rows bound to the grid, shows a wait form and visits each row in turn.
    ''' </summary>
    Private Sub StartBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If (bEnableEvents) Then
            bEnableEvents = False
            SetProgramMessage("Iniciando importacion al sistema.")
            Try
                If (TryCast(Me.ValidatedFilesGridControl.DataSource, DataTable).Rows.Count > 0) Then
                    Dim sPathOrigen = ImportErrorPathButtonEdit.Text
                    Dim sPathDestino = ImportProcesedPathButtonEdit.Text
                    Dim model As New CLS_BitacoraInfo()
                    ' The wait form is shown only when the grid has rows, and the Finally block
                    ' closes it only if it is visible.
                    SplashScreenManager.ShowWaitForm()
                    SplashScreenManager.SetWaitFormCaption("Importando al sistema.")
                    For Each row As DataRow In TryCast(Me.ValidatedFilesGridControl.DataSource, DataTable).Rows
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                SetProgramMessage("")
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

#End Region

#Region "Proceso de Importacion de los archivos XML previamente validados -- Formulario principal"

    Public Property SucursalParam As String
    ''' <summary>
    ''' Controls two steps: loading verifies the server configuration and closes the form if that
    ''' check fails, and searching downloads XML from the database.
    ''' </summary>
    Public Property GetXmlFromBD As Boolean
    Public Property ServerConfigId As Integer
    Private Property ConnectionStringEx As String
    ''' <summary>
    ''' Suppresses message boxes during loading, searching and row styling, and makes the form close
    ''' and dispose itself after loading and after searching.
    ''' </summary>
    Public Property IsAutomatic As Boolean
    ''' <summary>
    ''' Downloads XML from the database when allowed, then scans up to three folders: the main XML
    ''' folder, the received folder and the receipts folder.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If (bEnableEvents) Then
            bEnableEvents = False
            Try
                If GetXmlFromBD AndAlso (IsAutomatic OrElse AllowFindXmlInDB) Then
                    ' The database download runs before any folder scan.
                    DescargarXmlPorPaquetes()
                End If
                If Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text) AndAlso
                Directory.Exists(ImportXmlPathButtonEdit.Text) Then
                    GetDirectoryFiles(ImportXmlPathButtonEdit.Text, True, 0)
                End If

                ' A folder whose text equals an earlier folder's text is skipped, so the same
                ' directory is not scanned twice; the comparison is on exact text, so C:\X and
                ' C:\X\ are both scanned.
                If Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text) AndAlso
                   ImportXMLRecibidasEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso
                   Directory.Exists(ImportXMLRecibidasEdit.Text) Then
                    GetDirectoryFiles(ImportXMLRecibidasEdit.Text, True, 0)
                End If

                If Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text) AndAlso
                   ImportXMLRecibosEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso
                   ImportXMLRecibosEdit.Text <> ImportXMLRecibidasEdit.Text AndAlso
                   Directory.Exists(ImportXMLRecibosEdit.Text) Then
                    GetDirectoryFiles(ImportXMLRecibosEdit.Text, True, 0)
                End If

            Catch ex As Exception
                If Not IsAutomatic Then
                    ' This message includes the handler name but no stack trace, unlike the other
                    ' error boxes.
                    MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Finally
                bEnableEvents = True
                ' The form closes itself here as soon as an automatic search ends, whether it
                ' succeeded or failed.
                If IsAutomatic Then
                    Me.Close()
                    Me.Dispose()
                End If
            End Try
        End If


    End Sub 'Sub SearchBarButtonItem_ItemClick


    ''' <summary>
    ''' Opens a print preview of the grid with its current rows.
    ''' </summary>
    Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub

    ''' <summary>
    ''' Exports the grid to an Excel file, which CLS_Excel then opens.
    ''' </summary>
    Private Sub ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub

    ''' <summary>
    ''' Colors a row from salmon to seashell when its IsValid cell reads as the text 2; for example,
    ''' a value of 2 becomes "2" and is colored, while 1 keeps the default look.
    ''' </summary>
    Private Sub RowStryle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        If (Me.IsAutomatic) Then
            ' Row styling is skipped completely in automatic mode.
            Return
        End If
        Try
            ' Negative row handles belong to special grid rows, such as group rows, which have no
            ' data cells to read.
            If e.RowHandle >= 0 Then
                If Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then
                    ' CType turns the cell value into text, so both a numeric 2 and the string "2"
                    ' match the check below.
                    Dim ParamValue As String = CType(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid")), String)
                    If Not String.IsNullOrEmpty(ParamValue) AndAlso ParamValue = "2" Then
                        e.Appearance.BackColor = Color.Salmon
                        e.Appearance.BackColor2 = Color.SeaShell
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the three path edits; the sender is cast to ButtonEdit so the chosen
    ''' folder goes into the edit whose button was clicked.
    ''' </summary>
    Private Sub ImportXmlPathButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) _
        Handles ImportProcesedPathButtonEdit.ButtonClick, ImportXmlPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick
        Try
            ' A cancel or an empty SelectedPath leaves the edit's current text unchanged.
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch er As Exception
            MessageBox.Show(er.Message + vbCrLf + er.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

#End Region

End Class 'class
