' Reads cancellation data for electronic invoices from text files, shows it in a grid and applies
' the cancelled status to matching master records in the database. On load the form checks that
' company data exists, then LoadImportOptions reads the general configuration, binds a new grid
' table and fills the folder and branch selectors. An import can start from a single file, a
' chosen folder, the configured search folders or a branch selection. Each path runs
' ImportDocument, which appends parsed rows to the grid table, and then ImportComprobante for each
' new row; ImportComprobante picks company databases by RFC and calls Import to update and log
' each record. The handlers share the grid table (m_DataSource) and the bEnableEvents flag, which
' keeps handlers from running inside one another, and ImportComprobante temporarily swaps the
' global connection string.
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA

''' <summary>
''' Window for cancellation imports; most of its screen behaviour comes from the ribbon form it
''' inherits, including the bStart and bEnableEvents flags and SetProgramMessage.
''' </summary>
Public Class ImportForm

    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Grid table that holds the results. It is rebuilt by CreateSourceTable and is always assigned
    ''' to the grid's DataSource at the same moment, so code that reads either one sees the same
    ''' rows.
    ''' </summary>
    Private m_DataSource As DataTable = Nothing
    ''' <summary>
    ''' Loaded once in LoadImportOptions; the single-file import passes generalConfigInfo on. It
    ''' stays Nothing when no general configuration is stored.
    ''' </summary>
    Private generalConfigBAL As CLS_GeneralConfigBAL
    Private generalConfigInfo As CLS_GeneralConfigInfo

    ''' <summary>
    ''' Used only during Form_Load to confirm that company data exists before the form can be used.
    ''' </summary>
    Private CompanyBAL As New CLS_CompaniaBAL
    Private CompanyInfo As New CLS_CompaniaInfo
    ''' <summary>
    ''' When set, LoadImportOptions converts this text with CDec and selects that branch, which
    ''' starts a folder import for it.
    ''' </summary>
    Public Property SucursalParam As String
    Public Property ConnectionString As String

    Private Sub ImportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim m_culture As Globalization.CultureInfo
        ' Sets the es-MX culture on the UI thread, so every later CDate, CDec and CBool on grid
        ' text, and the dates written into the untyped grid columns, use Mexican formats.
        m_culture = New Globalization.CultureInfo("es-MX")
        Threading.Thread.CurrentThread.CurrentCulture = m_culture
        Try
            CompanyInfo = CompanyBAL.GetCompaniaInfo
            ' With no company record the form offers to open the company setup book and then
            ' closes whatever the answer is. Exit Sub makes sure LoadImportOptions never runs in
            ' that case.
            If (CompanyInfo Is Nothing) Then
                If MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbNewLine), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Dim bookInfo As New CLS_BookInfo
                    bookInfo = New CLS_Book().GetBook("eFact_CompanyInfo")
                    Using XFORM As New eBook.CompanyInfoForm()
                        XFORM.BookId = bookInfo.Id
                        XFORM.ShowDialog()
                    End Using
                End If

                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        ' Both flags are cleared for the whole load so control events fired while binding data do
        ' nothing. The Finally block sets them back even when LoadImportOptions throws.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor

                SetProgramMessage("Cargando módulo.")
                FormNameBarStaticItem.Caption = Name
                Try
                    LoadImportOptions()
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Imports one user-chosen txt file. Previous grid results are discarded first, so every row
    ''' processed here comes from that file.
    ''' </summary>
    Private Sub ImportTXTBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportTXTBarButtonItem.ItemClick

        If bEnableEvents Then
            Dim txtPath As String
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")
            Try
                txtPath = CLS_FileAccess.PerformOpenFileDialog("Importacion de txt", "txt files (*.txt)|*.txt", ".txt")

                If Not String.IsNullOrWhiteSpace(txtPath) Then

                    SplashScreenManager2.ShowWaitForm()
                    SplashScreenManager2.SetWaitFormCaption("Obteniendo información")
                    SplashScreenManager2.SetWaitFormDescription("Validando txt...")

                    ' The new table replaces the grid's source, so the whole table returned by
                    ' ImportDocument contains only this file's rows.
                    m_DataSource = CreateSourceTable()
                    ValidatedFilesGridControl.DataSource = m_DataSource

                    Dim importError As String = ImportErrorPathButtonEdit.Text
                    Dim importProcessed As String = ImportProcesedPathButtonEdit.Text

                    Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                    Dim src As DataTable

                    Dim counter As Integer = 1
                    ' BitacoraInfo is still Nothing at this point. ImportComprobante creates its
                    ' own log object, so nothing is expected back through the ByRef argument.
                    src = ImportDocument(generalConfigInfo, txtPath, importProcessed, importError, BitacoraInfo)
                    For Each r As DataRow In src.Rows
                        SplashScreenManager2.SetWaitFormCaption("Importando comprobantes")
                        SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", counter, src.Rows.Count.ToString))

                        ' counter is 1-based and is passed on so Import can move the grid focus to
                        ' the row being handled.
                        ImportComprobante(r, counter, BitacoraInfo, importProcessed, importError)
                        counter += 1
                    Next

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                SetProgramMessage("")
                If SplashScreenManager2.IsSplashFormVisible Then
                    SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks for a folder and imports every txt file under it after clearing the grid. Failures from
    ''' GetDirectoryFiles come back as one exception carrying the inner stack trace and are shown
    ''' here.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource
                'Solicitamos el directorio
                Dim m_Directory As String = CLS_Directory.SelectPath()
                If Not String.IsNullOrEmpty(m_Directory) Then
                    ' MoveTXT True makes GetDirectoryFiles hand the processed and error folders
                    ' from the text boxes to the parser.
                    GetDirectoryFiles(m_Directory, True)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                If SplashScreenManager2.IsSplashFormVisible Then
                    SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    Private Sub StartBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        If bEnableEvents Then
            bEnableEvents = False
            SetProgramMessage("Iniciando importacion al sistema.")
            Try
                'Si tiene datos n la grilla
                If (TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count > 0) Then
                    Dim errorPath As String = ImportErrorPathButtonEdit.Text
                    Dim processedPath As String = ImportProcesedPathButtonEdit.Text
                    Dim BitacoraInfo As New CLS_BitacoraInfo
                    SplashScreenManager2.ShowWaitForm()
                    SplashScreenManager2.SetWaitFormCaption("Importando al sistema.")
                    For Each oRow As DataRow In TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows
                    Next

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                SetProgramMessage("")
                If SplashScreenManager2.IsSplashFormVisible Then
                    SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Searches up to three configured folders in turn. A folder equal to one already searched is
    ''' skipped so its files are not read twice. The grid is not cleared here, so rows build up in
    ''' the current table, and GetDirectoryFiles only processes the rows each file adds.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        'Revisamos si hay una ruta valida en el campo ImportXmlPathButtonEdit
        If Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text) AndAlso Directory.Exists(ImportXmlPathButtonEdit.Text) Then
            GetDirectoryFiles(ImportXmlPathButtonEdit.Text, True)
        End If

        'Revisamos si hay una ruta valida en el campo ImportXMLRecibidasEdit
        If Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text) AndAlso ImportXMLRecibidasEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso Directory.Exists(ImportXMLRecibidasEdit.Text) Then
            GetDirectoryFiles(ImportXMLRecibidasEdit.Text, True)
        End If

        'Revisamos si hay una ruta valida en el campo ImportXMLRecibosEdit
        If Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text) AndAlso ImportXMLRecibosEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso ImportXMLRecibosEdit.Text <> ImportXMLRecibidasEdit.Text AndAlso Directory.Exists(ImportXMLRecibosEdit.Text) Then
            GetDirectoryFiles(ImportXMLRecibosEdit.Text, True)
        End If
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub

    Private Sub ExcelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        CLS_Excel.ExportAndOpenExcelFile(Me.ValidatedFilesGridControl)
    End Sub

    ''' <summary>
    ''' Paints rows whose IsValid cell holds "2" in salmon. Import sets that value for records that
    ''' were updated, that already existed or that failed. The check compares text because
    ''' CreateSourceTable makes every column untyped, so the stored 2 reads back as "2".
    ''' </summary>
    Private Sub RowStryle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle

        Try
            ' Negative handles belong to group and special rows, which have no data cells.
            If (e.RowHandle >= 0) Then
                If Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns.Item("IsValid"))) Then
                    Dim sLevel As String = CType(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns.Item("IsValid")), String)

                    If Not String.IsNullOrEmpty(sLevel) AndAlso sLevel = "2" Then
                        e.Appearance.BackColor = Color.Salmon
                        e.Appearance.BackColor2 = Color.SeaShell
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three folder editors. The chosen path is written into whichever editor
    ''' raised the event, found through sender.
    ''' </summary>
    Private Sub ImportXmlPathButtonEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ImportXmlPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick, ImportProcesedPathButtonEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Picking a branch loads that branch's cancel-import folder, clears the grid and imports every
    ''' txt file under that folder.
    ''' </summary>
    Private Sub SucursalLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles SucursalLookUpEdit.EditValueChanged
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Me.SetProgramMessage("Cargamos la configuración de la sucursal a importar...")
                ' IsNumeric screens out empty or text values before CInt, so only a numeric branch
                ' key reaches the lookup.
                If (SucursalLookUpEdit.EditValue IsNot Nothing AndAlso IsNumeric(SucursalLookUpEdit.EditValue)) Then
                    Dim sucursalId As Integer = CInt(SucursalLookUpEdit.EditValue)

                    Dim DT As DataTable = CType(SucursalLookUpEdit.Properties.DataSource, DataTable)
                    If Not DT Is Nothing AndAlso DT.Rows.Count > 0 Then
                        ' Exit Sub inside the Try still runs the Finally block, so the flag and
                        ' the status message are reset.
                        If Not DT.Columns.Contains("ImportFilePathCancel") Then
                            MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePathCancel] del book [aud_sucursal]")
                            Exit Sub
                        End If

                        Dim rows() As DataRow
                        ' Filters the branch table on its key as a number. For example, a value of
                        ' 7 gives the filter "NUM_DOC = 7", and only the first matching row is
                        ' used.
                        rows = DT.Select(String.Format("NUM_DOC = {0}", sucursalId), "", DataViewRowState.CurrentRows)
                        If Not rows Is Nothing AndAlso rows.Length > 0 Then

                            ImportXmlPathButtonEdit.EditValue = rows(0)("ImportFilePathCancel").ToString
                            Dim tb As DataTable = CType(ValidatedFilesGridControl.DataSource, DataTable)
                            ' Clearing the table keeps the same instance bound to the grid. The
                            ' column default then stamps every new row made by cargaSourceTable
                            ' with this branch, for example Sucursal = 7 on each row.
                            tb.Clear()
                            tb.Columns("Sucursal").DefaultValue = sucursalId
                            GetDirectoryFiles(ImportXmlPathButtonEdit.EditValue, True)
                        End If
                    End If
                Else
                    MessageBox.Show("Debe seleccionar una sucursal válida del combo.")
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                Me.SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds the result table with untyped (String) columns and no rows. Values written into it
    ''' are stored as text: a boolean Cancelado reads back as "True" or "False", and dates are
    ''' stored in the thread culture, so later code converts them back with CBool and CDate.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Dim tb As New DataTable
        Dim columns() As String = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid",
                                   "Serie", "RFCEmisor", "RFCReceptor",
                                   "RazonSocialEmisor", "RazonSocialReceptor", "Subtotal", "FullFileName",
                                   "Iva", "Total", "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName", "IdBitacora",
                                   "Anio", "Mes", "Moneda", "TipoCambio", "Sucursal",
                                   "Version", "FormaDePago", "MetodoDePago", "TipoNomina", "ClaveNomina", "PeriocidadPago",
                                   "Cancelado", "FechaCancelacion"}
        For Each scolumn As String In columns
            Dim col As New DataColumn(scolumn)
            tb.Columns.Add(col)
        Next
        Return tb
    End Function

    ''' <summary>
    ''' Parses one txt file and appends one grid row for each record it returns. The rows are
    ''' created from m_DataSource and added to the grid's source, which is the same table.
    ''' </summary>
    Public Function ImportDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataTable

        Dim bal As New CLS_ImportTxtFileBAL
        Dim items As New List(Of CLS_gMaestraInfo)

        ' The parser gets the processed and error folders along with the file. An exception here
        ' passes to the caller before any row is added.
        items = bal.ImportTxtFileCancelUUIS(FilePath, ProcessedPath, ErrorPath)

        For Each item In items
            Dim nrow As DataRow = cargaSourceTable(item, m_DataSource, FilePath)
            TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(nrow)
            ' Lets the UI repaint between rows, since parsing and importing run on the UI thread.
            Application.DoEvents()
        Next

        ' Returns the whole grid table, not only the rows from this file. The folder import starts
        ' at the row count it read before the call, so earlier files' rows are not revisited.
        Return TryCast(ValidatedFilesGridControl.DataSource, DataTable)
    End Function

    ''' <summary>
    ''' Prepares the form once during load: reads the general configuration, binds an empty grid
    ''' table, makes sure the error and processed folders exist, and then chooses between branch
    ''' mode and fixed-folder mode.
    ''' </summary>
    Private Sub LoadImportOptions()
        'generalConfigInfo
        generalConfigBAL = New CLS_GeneralConfigBAL
        generalConfigInfo = generalConfigBAL.GetGeneralConfig()
        m_DataSource = CreateSourceTable()
        ValidatedFilesGridControl.DataSource = m_DataSource

        If Not generalConfigInfo Is Nothing Then
            With generalConfigInfo
                ' Creates the configured folders in advance so later file moves have somewhere to
                ' go.
                If Not Directory.Exists(.ImportErrorPath) Then
                    Directory.CreateDirectory(.ImportErrorPath)
                End If
                If Not Directory.Exists(.ImportProcesedPath) Then
                    Directory.CreateDirectory(.ImportProcesedPath)
                End If
                ImportErrorPathButtonEdit.Text = .ImportErrorPath
                ImportProcesedPathButtonEdit.Text = .ImportProcesedPath
            End With

        End If

        Dim sucurDS As CLS_BookDataset = Nothing
        ' Branch mode is used only when the branch book exists and holds at least one row;
        ' otherwise the fixed-folder controls are shown.
        If New CLS_Book().ChkifBookExists("aud_sucursales") Then
            sucurDS = New CLS_BookDataset("aud_sucursales", "")
        End If

        If sucurDS IsNot Nothing AndAlso sucurDS.HeaderTable.Rows.Count > 0 Then
            SucursalLookUpEdit.Properties.DataSource = sucurDS.HeaderTable
            SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"
            If Not sucurDS.HeaderTable.Columns.Contains("ImportFilePathCancel") Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePathCancel] en el book [Aud_Sucursales].")
            End If
            ' bEnableEvents is set to True before EditValue is assigned so that
            ' SucursalLookUpEdit_EditValueChanged actually runs and imports that branch.
            If SucursalParam IsNot Nothing Then
                bEnableEvents = True
                SucursalLookUpEdit.EditValue = CDec(SucursalParam)
                End
            End If
        Else
            ' Without branches the branch selector is hidden and the ribbon group with the folder
            ' search is shown.
            SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            RibbonPageGroup2.Visible = True
            If (generalConfigInfo IsNot Nothing) Then

                With generalConfigInfo
                    Dim pathImportFiles As String = ""
                    Dim pathRecibidasFiles As String = ""
                    Dim pathRecibosFiles As String = ""

                    Try
                        ' ImportXmlPath is a comma-separated list read by position: 0 for issued
                        ' files, 1 for received files and 2 for receipts. When a part is missing,
                        ' the IndexOutOfRangeException is swallowed and that editor stays empty.
                        pathImportFiles = generalConfigInfo.ImportXmlPath.Split(",")(0)
                        If Not Directory.Exists(pathImportFiles) Then
                            ' A folder that does not exist is moved onto the drive of the current
                            ' directory, keeping the rest of its path. For example,
                            ' "D:\Facturas\Emitidas" becomes "C:\Facturas\Emitidas" when the
                            ' program runs from drive C.
                            Dim m_strPartialPath As String = pathImportFiles.Substring(Path.GetPathRoot(pathImportFiles).Length)
                            pathImportFiles = Path.GetPathRoot(Environment.CurrentDirectory) + m_strPartialPath
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        pathRecibidasFiles = generalConfigInfo.ImportXmlPath.Split(",")(1)
                        If Not Directory.Exists(pathRecibidasFiles) Then
                            Dim m_strPartialPath As String = pathRecibidasFiles.Substring(Path.GetPathRoot(pathRecibidasFiles).Length)
                            pathRecibidasFiles = Path.GetPathRoot(Environment.CurrentDirectory) + m_strPartialPath
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        pathRecibosFiles = generalConfigInfo.ImportXmlPath.Split(",")(2)
                        If Not Directory.Exists(pathRecibosFiles) Then
                            Dim m_strPartialPath As String = pathRecibosFiles.Substring(Path.GetPathRoot(pathRecibosFiles).Length)
                            pathRecibosFiles = Path.GetPathRoot(Environment.CurrentDirectory) + m_strPartialPath
                        End If
                    Catch ex As Exception

                    End Try


                    ImportXmlPathButtonEdit.Text = pathImportFiles
                    ImportXMLRecibidasEdit.Text = pathRecibidasFiles
                    ImportXMLRecibosEdit.Text = pathRecibosFiles
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Imports every txt file under Directory, recursively, that passes the optional creation-date
    ''' filter. Each file is parsed into new grid rows and each new row is then imported. Exceptions
    ''' are rethrown with their stack trace in the message, and the wait form is closed in every
    ''' case.
    ''' </summary>
    Private Sub GetDirectoryFiles(ByVal Directory As String, ByVal MoveTXT As Boolean)
        Try
            SetProgramMessage("Obteniendo información del directorio...")
            'Get Dir files
            Dim txtList() As FileInfo = New DirectoryInfo(Directory).GetFiles("*.txt", SearchOption.AllDirectories)
            ' IIf evaluates both branches, and with MoveTXT False the parser receives empty
            ' processed and error folders.
            Dim importError As String = IIf(MoveTXT, ImportErrorPathButtonEdit.Text, String.Empty)
            Dim importProcessed As String = IIf(MoveTXT, ImportProcesedPathButtonEdit.Text, String.Empty)
            Dim m_generalConfigBAL As New CLS_GeneralConfigBAL
            SetProgramMessage("Obteniendo información de la configuración general...")
            ' The general configuration is read again on each call instead of using the form's
            ' cached copy.
            Dim m_generalConfigInfo As CLS_GeneralConfigInfo = m_generalConfigBAL.GetGeneralConfig()

            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption("Obteniendo informacion del  comprobante")
            Application.DoEvents()
            Dim counter As Integer = 1
            SetProgramMessage("Inicia el ciclo entre los documentos...")
            For Each File As FileInfo In txtList

                ' Applies the date filter to file creation time, and the first three branches skip
                ' the file. If both bounds are set, a file outside them is skipped; if only the
                ' start is set, older files are skipped; if only the end is set, newer files are
                ' skipped. For example, with a range from the 1st to the 31st of a month, a file
                ' created on the 2nd of the next month is skipped.
                If FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" _
                    AndAlso FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" AndAlso
                    (File.CreationTime < FiniTextEdit.DateTime Or File.CreationTime > FfinTextEdit.DateTime) Then

                ElseIf FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" AndAlso
                       File.CreationTime < FiniTextEdit.DateTime Then

                ElseIf FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" AndAlso
                       File.CreationTime > FfinTextEdit.DateTime Then

                Else

                    ' counter counts only files that pass the filter, so skipped files do not
                    ' advance the progress text.
                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Arhivos", counter, txtList.Count))
                    Dim src As DataTable
                    Dim counter2 As Integer = 0
                    Dim BitacoraInfo3 As CLS_BitacoraInfo = Nothing
                    ' The row count is taken before parsing because ImportDocument returns the
                    ' whole grid table. For example, with 4 rows already present and 3 added by
                    ' this file, the loop below handles indices 4 to 6 and shows totals of 3.
                    Dim firstNewRow As Integer = TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count
                    src = ImportDocument(m_generalConfigInfo, File.FullName, importProcessed, importError, BitacoraInfo3)

                    For rowIndex As Integer = firstNewRow To src.Rows.Count - 1
                        Dim r As DataRow = src.Rows(rowIndex)
                        SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Comprobantes", counter2, (src.Rows.Count - firstNewRow).ToString))
                        ' The file number, not the row index, is passed as Counter, so Import's
                        ' grid focus follows the count of files.
                        ImportComprobante(r, counter, BitacoraInfo3, importProcessed, importError)
                        counter2 += 1
                    Next

                    ValidateFiles1GridView.FocusedRowHandle = counter - 1
                    counter += 1
                    Application.DoEvents()
                End If
            Next
        Catch ex As Exception
            ' Wrapping keeps the original stack trace inside the message text, which the calling
            ' handler then shows.
            Throw New Exception(String.Format("{0}: {1}{2}", ex.Message, vbNewLine, ex.StackTrace))
        Finally
            SetProgramMessage("")
            If SplashScreenManager2.IsSplashFormVisible Then
                SplashScreenManager2.CloseWaitForm()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs Import for one grid row once for each company database whose RFC matches the row's
    ''' issuer or receiver. The global connection string is restored afterwards even if Import
    ''' throws. The BitacoraInfo argument is replaced immediately, so callers may pass Nothing.
    ''' </summary>
    Private Sub ImportComprobante(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String)
        Dim oldConString As String = [GLOBAL].CONFIG.SystemConnectionString

        BitacoraInfo = New CLS_BitacoraInfo
        Dim ComConBAL As New CLS_ComConBAL

        Dim items As New List(Of CLS_CompConInfo)
        Dim cadena As String = ""
        Dim cadena2 As String = ""
        Try

            ' When several entries share an RFC, the last one in the list decides which connection
            ' is used.
            items = ComConBAL.GetEntityObjects()
            For Each item In items
                If item.RFC = Row.Item("RFCEmisor") Then
                    cadena = item.Conn
                End If
                If item.RFC = Row.Item("RFCReceptor") Then
                    cadena2 = item.Conn
                End If
            Next
        Catch ex As Exception
            Throw
        End Try


        ' With no company match, the row is processed once against the connection that was
        ' current on entry.
        If cadena = "" AndAlso cadena2 = "" Then
            Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
        End If

        Try
            ' When issuer and receiver both match, the row is imported twice, once in each
            ' database, and the same log object is reused for both runs.
            If cadena <> "" Then
                [GLOBAL].CONFIG.SystemConnectionString = cadena
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If

            If cadena2 <> "" Then
                [GLOBAL].CONFIG.SystemConnectionString = cadena2
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If

        Finally
            [GLOBAL].CONFIG.SystemConnectionString = oldConString
        End Try

    End Sub


    ''' <summary>
    ''' Applies one row to the database that is current: it finds the master record by UUID and, if
    ''' a voucher exists for it, updates its cancellation. It then writes the result into the row,
    ''' moves the file and always saves a log entry.
    ''' </summary>
    Private Sub Import(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String)
        Dim gMaestraBAL As New CLS_gMaestraBAL
        Dim gMaestraInfo As CLS_gMaestraInfo
        Dim gComprobanteInfo As CLS_gComprobanteInfo = Nothing
        Dim gComprobanteBAL As New CLS_gComprobanteBAL
        Dim BitacoraBAL As New CLS_BitacoraBAL
        Dim gTrasladosBAL As New CLS_gTrasladosBAL
        Dim gRetencionesBAL As New CLS_gRetencionesBAL
        Dim IoXMLBAL As New CLS_IoXMLBAL
        ' The folder parameters are overwritten with the current editor text, so the values passed
        ' by callers have no effect here.
        ErrorPath = ImportErrorPathButtonEdit.Text
        ProcessedPath = ImportProcesedPathButtonEdit.Text

        Dim idgMaestra As Integer = 0

        Try
            Application.DoEvents()
            ' DataRow column names are matched without regard to case, so "UUID" reads the "uuid"
            ' column that cargaSourceTable filled in upper case.
            gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(CStr(Row.Item("UUID")))
            ' A UUID with no master record gets an object built from the row, but gComprobanteInfo
            ' stays Nothing, so the row ends in the "not found" message and nothing is written.
            If gMaestraInfo Is Nothing Then
                gMaestraInfo = CreategMaestraObject(Row)
            Else
                idgMaestra = gMaestraInfo.ID
                gComprobanteInfo = gComprobanteBAL.GetEntityObject(idgMaestra)
            End If


            If Not gComprobanteInfo Is Nothing Then
                Dim minDateCancelleted As Date = New Date(2015, 1, 1)
                ' The status changes only when the stored record is not yet cancelled and the row
                ' says it is. The row's "True" or "False" text is converted to Boolean implicitly.
                If Not gMaestraInfo.Cancelado And Row.Item("Cancelado") Then
                    ' Cancellation dates on or before 1 January 2015 are treated as missing, so
                    ' only the status is saved. For example, a date in late 2014 calls
                    ' UpdateStatus, while one in mid 2015 also stores the date.
                    If Row.Item("FechaCancelacion") > minDateCancelleted Then
                        gMaestraBAL.UpdateStatusAndFhaCancel(idgMaestra, CBool(Row.Item("Cancelado")), CDate(Row.Item("FechaCancelacion")))
                    Else
                        gMaestraBAL.UpdateStatus(idgMaestra, CBool(Row.Item("Cancelado")))
                    End If

                    Row("ResultMessage") = String.Format("Se actualizo el proceso {0}-{1}", Row.Item("Serie"), Row.Item("Folio"))
                Else
                    Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row.Item("Serie"), Row.Item("Folio"))
                End If

                ' Both the update case and the already-existing case are marked 2, which is the
                ' value RowStyle highlights.
                Row("IsValid") = 2
                BitacoraInfo.IdgMaestra = idgMaestra
                BitacoraInfo.Message = CStr(Row.Item("ResultMessage"))

                Dim ImportedFilePAth As String = CStr(Row.Item("FileName"))
                ' The file is looked up by the bare name that cargaSourceTable stored, inside the
                ' processed folder for the current month.
                MoverArchivoExcepcion(ProcessedPath, ErrorPath, Row.Item("FileName"))
            Else
                Row("ResultMessage") = String.Format("No Existe el comprobante con el UUID {0}", Row.Item("uuid"))
            End If
        Catch ex As Exception
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = CStr(Row.Item("ResultMessage"))
        Finally
            Application.DoEvents()
            ' Counter is 1-based. For example, Counter 3 focuses row handle 2.
            ValidateFiles1GridView.FocusedRowHandle = Counter - 1
            ' Saved in every outcome, including "not found", where the log has a message and
            ' IdgMaestra is never set.
            BitacoraBAL.Save(BitacoraInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an unattached grid row from one parsed record. It fills only the UUID (in upper
    ''' case), the issuer RFC, the cancellation flag and date, and the file's full path and bare
    ''' name; every other column stays DBNull.
    ''' </summary>
    Private Function cargaSourceTable(ByVal gMaestra As CLS_gMaestraInfo, ByVal DT As DataTable, ByVal FilePath As String) As DataRow
        Dim rowFill As DataRow
        rowFill = DT.NewRow
        Dim xmlFileInfo As FileInfo = New FileInfo(FilePath)
        Dim fileName As String = xmlFileInfo.Name

        Dim generalConfigBll As New CLS_GeneralConfigDAL
        Dim generalConfig As CLS_GeneralConfigInfo = generalConfigBll.GetEntityObjects()

        With gMaestra
            rowFill("uuid") = .uuid.ToUpper()
            rowFill("FullFileName") = FilePath
            rowFill("RFCEmisor") = .RFCEmisor
            rowFill("FileName") = fileName
            rowFill("Cancelado") = .Cancelado
            rowFill("FechaCancelacion") = .FechaCancelacion
        End With

        Return rowFill
    End Function

    ''' <summary>
    ''' Builds a master object from a grid row by converting its text back with CDate and CBool in
    ''' the thread culture. It returns Nothing for a Nothing row, and a conversion failure
    ''' propagates to the caller.
    ''' </summary>
    Shared Function CreategMaestraObject(ByVal Row As DataRow) As CLS_gMaestraInfo
        Try
            If (Not Row Is Nothing) Then
                Dim gMaestraInfo As New CLS_gMaestraInfo
                Dim AgrupacionesBAL As New CLS_AgrupacionesBAL

                gMaestraInfo.FechaCancelacion = CDate(Row.Item("FechaCancelacion"))
                gMaestraInfo.RFCEmisor = Row.Item("RFCEmisor").ToString.Trim
                gMaestraInfo.uuid = Row.Item("uuid").ToString.ToUpper
                gMaestraInfo.Cancelado = CBool(Row.Item("Cancelado"))

                Return gMaestraInfo
            End If

        Catch ex As Exception
            Throw ex

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps 1 to 12 to Spanish month names, for example 3 to "Marzo". Any other number gives an
    ''' empty string.
    ''' </summary>
    Public Function SpanishMonthName(ByVal Op As Integer) As String

        Dim MesEsp As String = ""

        Select Case Op
            Case 1
                MesEsp = "Enero"
            Case 2
                MesEsp = "Febrero"
            Case 3
                MesEsp = "Marzo"
            Case 4
                MesEsp = "Abril"
            Case 5
                MesEsp = "Mayo"
            Case 6
                MesEsp = "Junio"
            Case 7
                MesEsp = "Julio"
            Case 8
                MesEsp = "Agosto"
            Case 9
                MesEsp = "Septiembre"
            Case 10
                MesEsp = "Octubre"
            Case 11
                MesEsp = "Noviembre"
            Case 12
                MesEsp = "Diciembre"
        End Select

        Return MesEsp

    End Function

    ''' <summary>
    ''' Moves a file from this month's processed subfolder to this month's error subfolder. Both
    ''' subfolders are named with an underscore plus the year and month of the current time (pattern
    ''' _yyyyMM). Only the error subfolder is created here; if the source file is absent, nothing
    ''' happens.
    ''' </summary>
    Public Sub MoverArchivoExcepcion(ByVal ProcessedPath As String, ByVal ErrorPath As String, ByVal FileName As String)

        ProcessedPath &= String.Format("\{0}", Format(Now(), "_yyyyMM"))
        ErrorPath &= String.Format("\{0}", Format(Now(), "_yyyyMM"))

        If (Not Directory.Exists(ErrorPath)) Then
            Directory.CreateDirectory(ErrorPath)
        End If

        Dim sourceFile As String = Path.Combine(ProcessedPath, FileName)
        Dim destFile As String = Path.Combine(ErrorPath, FileName)

        ' File.Move fails when the destination already exists, so an older copy is deleted first.
        ' The result is that the latest file replaces the earlier one.
        If System.IO.File.Exists(sourceFile) AndAlso System.IO.File.Exists(destFile) Then
            System.IO.File.Delete(destFile)
        End If
        'move the file.
        If System.IO.File.Exists(sourceFile) Then
            System.IO.File.Move(sourceFile, destFile)
        End If

    End Sub

    ''' <summary>
    ''' Same folder picker as the shared handler, bound to the received-files editor.
    ''' </summary>
    Private Sub ImportXMLRecibidasEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ImportXMLRecibidasEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same folder picker again, bound to the receipts editor.
    ''' </summary>
    Private Sub ImportXMLRecibosEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ImportXMLRecibosEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
