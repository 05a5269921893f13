' Drives a Windows Forms screen that imports invoice records from .txt files into the system,
' either from one chosen file or from every .txt file under one or more folders. Load reads
' company and general settings, fills the path editors and the branch list, and binds an untyped
' grid table built by CreateSourceTable. Each file goes through ImportDocument, which parses it
' and appends one grid row per record. ImportComprobante then picks the database for each row by
' RFC, and Import saves the row or marks it rejected. Rejected files are moved from the processed
' folder to the error folder, and every attempt is written to the log. The shared flag
' bEnableEvents keeps handlers from running inside one another: each one runs only while the flag
' is True, clears it while it works and sets it back in Finally.
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports System.Globalization
Imports System.IO
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer


Public Class ImportInvoicesForm2
    ''' <summary>
    ''' Grid table that holds one row per imported record. It is rebuilt by CreateSourceTable and
    ''' always bound as ValidatedFilesGridControl.DataSource right away, so NewRow on this table and
    ''' Rows.Add on the grid source work on the same table.
    ''' </summary>
    Private m_DataSource As DataTable = Nothing
    ''' <summary>
    ''' General settings are loaded once by LoadImportOptions. The single-file import passes these
    ''' settings to ImportDocument, while GetDirectoryFiles reloads its own copy.
    ''' </summary>
    Private generalConfigBAL As CLS_GeneralConfigBAL
    Private m_GeneralConfigInfo As CLS_GeneralConfigInfo
    ''' <summary>
    ''' Company data is filled by Load. Import and CreategMaestraObject compare its Rfc with the
    ''' row's emitter and receptor RFCs to accept a record and to decide whether it came from
    ''' clients or suppliers.
    ''' </summary>
    Private CompanyBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
    Private CompanyInfo As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
    ''' <summary>
    ''' Import saves one log entry through this object in its Finally block, so an entry is written
    ''' for every attempt, whether it succeeds, is rejected or throws.
    ''' </summary>
    Private BitacoraBal As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_BitacoraBAL
    ''' <summary>
    ''' A branch number given by the caller. When it is set and the branch list is available,
    ''' LoadImportOptions selects that branch, which starts the folder import, and then sets
    ''' IsAutomatic.
    ''' </summary>
    Public Property SucursalParam As String
    Public Property ConnectionString As String
    ''' <summary>
    ''' When True, Load closes the form as soon as its loading work is done, so an automatic run
    ''' does not stay open.
    ''' </summary>
    Public Property IsAutomatic As Boolean
    ''' <summary>
    ''' Setup runs in a fixed order: check the company data, and if it is missing close the form;
    ''' otherwise load the import options under the bStart and bEnableEvents guards.
    ''' </summary>
    Private Sub ImportInvoicesForm2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' CDate, CDbl and the date editors follow the thread culture, so the Mexican Spanish
        ' culture sets how the imported dates and amounts are parsed.
        Dim culture As New CultureInfo("es-MX")
        Threading.Thread.CurrentThread.CurrentCulture = culture


        'Cargamos las configuraciones del comprobante
        Try
            ' Without company data nothing can be checked by RFC. The user can open the company
            ' setup book, but the form closes in either case.
            CompanyInfo = CompanyBAL.GetCompaniaInfo()
            If CompanyInfo Is Nothing Then
                Dim Answer As DialogResult
                Answer = MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbCrLf), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                If Answer = DialogResult.Yes Then
                    Dim EmpresaBookInfo As New CLS_BookInfo
                    EmpresaBookInfo = (New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetBook("eFact_CompanyInfo")

                    Using GBC As New LORVAVEX.MINETRA.WinForms.eBook.CompanyInfoForm
                        GBC.BookId = EmpresaBookInfo.Id
                        GBC.ShowDialog()
                    End Using
                End If
                ' Exit Sub stops the rest of Load from running on a form that is already closed
                ' and disposed.
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xGDC110015_Load: {0}", ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try

        ' bStart lets the option loading run only while it is True. It is set False during the
        ' work and set back to True in Finally.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False

                Me.Cursor = Cursors.WaitCursor
                SetProgramMessage("Cargando módulo.")
                FormNameBarStaticItem.Caption = Me.Name

                Try
                    ' With a branch parameter, this call imports during Load itself, because
                    ' selecting the branch fires SucursalLookUpEdit_EditValueChanged.
                    LoadImportOptions()
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                    Me.Cursor = Cursors.Default

                    'Se agrega este condicional porque al cargar este modulo desde eFactSIIWebService
                    'Se marca un error que desonozco pero esta condición lo parcha >.<
                    If IsAutomatic Then
                        Me.Close()
                    End If

                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Imports a single .txt file the user picks. The file is parsed into grid rows, and then each
    ''' row is sent to ImportComprobante in order, with a counter that starts at 1 for the progress
    ''' text.
    ''' </summary>
    Private Sub ImportTXTBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportTXTBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")

            Try
                ' An empty or whitespace path means the dialog was cancelled, and nothing happens.
                Dim FilePath As String = CLS_FileAccess.PerformOpenFileDialog("Importacion de txt", "txt files (*.txt)|*.txt", ".txt")

                If Not String.IsNullOrWhiteSpace(FilePath) Then
                    SplashScreenManager2.ShowWaitForm()

                    SplashScreenManager2.SetWaitFormCaption("Obteniendo información")
                    SplashScreenManager2.SetWaitFormDescription("Validando txt...")
                    ' Each single-file import starts from a new, empty table, so rows from earlier
                    ' runs are dropped from the grid.
                    m_DataSource = CreateSourceTable()
                    ValidatedFilesGridControl.DataSource = m_DataSource

                    Dim ErrorPath As String = ImportErrorPathButtonEdit.Text
                    Dim ProcessedPath As String = ImportProcesedPathButtonEdit.Text
                    Dim BitacoraInfo As CLS_BitacoraInfo = Nothing

                    Dim row As Integer = 1

                    ' ImportDocument returns the grid's table after adding the parsed rows, or
                    ' Nothing if parsing failed. On Nothing, Exit Sub still runs the Finally
                    ' block, so the guard and the wait form are reset.
                    Dim dt As DataTable = ImportDocument(m_GeneralConfigInfo, FilePath, ProcessedPath, ErrorPath, BitacoraInfo)
                    If dt Is Nothing Then Exit Sub

                    ' Because the table was just recreated, every row in it belongs to this file.
                    ' The loop needs no start offset, unlike GetDirectoryFiles.
                    For Each dr As DataRow In dt.Rows
                        SplashScreenManager2.SetWaitFormCaption("Importando comprobantes")
                        SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", row, dt.Rows.Count))

                        ImportComprobante(dr, row, BitacoraInfo, ProcessedPath, ErrorPath)
                        row += 1
                    Next

                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("ImportTXTBarButtonItem_ItemClick: {0}", ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                SetProgramMessage("")

                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Imports every .txt file under a folder the user picks. The grid is reset first, so only this
    ''' run's rows are shown.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource

                Dim DirPath As String = CLS_Directory.SelectPath()

                If (Not String.IsNullOrEmpty(DirPath)) Then
                    ' True asks GetDirectoryFiles to use the processed and error folders from the
                    ' editors. If GetDirectoryFiles fails, the exception it rethrows is shown
                    ' here.
                    GetDirectoryFiles(DirPath, True)
                End If

            Catch ex As Exception

                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()

            End Try

        End If
    End Sub


    Private Sub StartBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            SetProgramMessage("Iniciando importacion al sistema.")
            Try
                If (Not TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count > 0) Then Exit Sub

                Dim ErrorPath As String = ImportErrorPathButtonEdit.Text
                Dim ProcessedPath As String = ImportProcesedPathButtonEdit.Text

                Dim BitacoraInfo As New CLS_BitacoraInfo
                SplashScreenManager2.ShowWaitForm()
                SplashScreenManager2.SetWaitFormCaption("Importando al sistema.")

                For Each row As DataRow In TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows

                Next row
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Finally
                bEnableEvents = True
                SetProgramMessage("")
                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()

            End Try

        End If
    End Sub


    ''' <summary>
    ''' Scans up to three configured folders (issued, received and payroll receipts) and adds their
    ''' files to the grid that is already loaded. A folder is skipped when it is empty, does not
    ''' exist, or equals an earlier one.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If (Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text)) Then
            If (IO.Directory.Exists(ImportXmlPathButtonEdit.Text)) Then
                GetDirectoryFiles(ImportXmlPathButtonEdit.Text, True)
            End If
        End If
        If (Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text)) Then
            ' Comparing with the first path keeps one folder from being scanned twice when two
            ' editors point to it.
            If (ImportXMLRecibidasEdit.Text <> ImportXmlPathButtonEdit.Text) Then
                If (IO.Directory.Exists(ImportXMLRecibidasEdit.Text)) Then
                    GetDirectoryFiles(ImportXMLRecibidasEdit.Text, True)
                End If
            End If
        End If
        If (Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text)) Then
            If (ImportXMLRecibosEdit.Text <> ImportXmlPathButtonEdit.Text) Then
                ' The third folder is checked against both earlier paths for the same reason.
                If (ImportXMLRecibosEdit.Text <> ImportXMLRecibidasEdit.Text) Then
                    If (IO.Directory.Exists(ImportXMLRecibosEdit.Text)) Then
                        GetDirectoryFiles(ImportXMLRecibosEdit.Text, True)
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub


    Private Sub ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub

    ''' <summary>
    ''' Colors a row when its IsValid cell holds "2". Import writes that value for rejected or
    ''' failed records, while cargaSourceTable writes "1" or "0".
    ''' </summary>
    Private Sub RowStryle(sender As Object, e As RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        Try
            If e.RowHandle >= 0 Then
                If Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then
                    Dim score As String = CStr(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid")))
                    If Not String.IsNullOrEmpty(score) Then
                        ' The grid columns are untyped strings, so the integer 2 set by Import is
                        ' read back as the text "2".
                        If score = "2" Then
                            e.Appearance.BackColor = Color.Salmon
                            e.Appearance.BackColor2 = Color.SeaShell
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' This one handler serves the three main path editors. The sender decides which editor gets
    ''' the chosen folder.
    ''' </summary>
    Private Sub ImportXmlPathButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXmlPathButtonEdit.ButtonClick, ImportProcesedPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick

        Try
            If Me.FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' The dialog keeps its last SelectedPath and every path edit shares this dialog, so
            ' only a confirmed choice is written.
            If (Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath)) Then TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Choosing a branch finds its row in the branch table by NUM_DOC and takes its ImportFilePath
    ''' folder. It then clears the grid and imports every file in that folder, tagging each row with
    ''' the branch number.
    ''' </summary>
    Private Sub SucursalLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles SucursalLookUpEdit.EditValueChanged
        If bEnableEvents Then
            bEnableEvents = False
            Try
                SetProgramMessage("Cargamos la configuración de la sucursal a importar...")
                If SucursalLookUpEdit.EditValue IsNot Nothing AndAlso IsNumeric(SucursalLookUpEdit.EditValue) Then
                    Dim NumSucursal As Integer = CInt(SucursalLookUpEdit.EditValue)
                    Dim DT As DataTable = CType(SucursalLookUpEdit.Properties.DataSource, DataTable)
                    If DT IsNot Nothing Then
                        If DT.Rows.Count > 0 Then
                            If Not DT.Columns.Contains("ImportFilePath") Then
                                MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePath] del book [aud_sucursal]")
                                Exit Sub
                            End If
                            ' The filter string is built from the integer branch number. For
                            ' example, branch 3 gives "NUM_DOC = 3", and only its first match is
                            ' used.
                            Dim Drs As DataRow() = DT.Select(String.Format("NUM_DOC = {0}", NumSucursal), "", DataViewRowState.CurrentRows)
                            If Drs IsNot Nothing AndAlso Drs.Length > 0 Then
                                Me.ImportXmlPathButtonEdit.EditValue = Drs(0)("ImportFilePath").ToString() 'Esta path es el directorio donde estan los xml
                                '*Se deben limpiar los datos del dataSource de lo contrario se generaran datos duplicados.
                                Dim ItemSource As DataTable = CType(ValidatedFilesGridControl.DataSource, DataTable)
                                ItemSource.Clear()
                                ' cargaSourceTable copies this column default into the Sucursal
                                ' cell of every new row, so all rows from this folder carry the
                                ' chosen branch.
                                ItemSource.Columns("Sucursal").DefaultValue = NumSucursal
                                ' The path comes from the branch row, not from the general
                                ' settings, so each branch can read from its own folder.
                                GetDirectoryFiles(CStr(Me.ImportXmlPathButtonEdit.EditValue), True)
                            End If
                        End If
                    End If
                Else
                    MessageBox.Show("Debe seleccionar una sucursal válida del combo.")
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If
    End Sub

#Region "Functions"

    ''' <summary>
    ''' Builds the grid table with 52 columns. No type is given, so every column holds strings, and
    ''' numbers, dates and flags are stored as text.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Try
            Dim Table As New DataTable

            ' DataTable column lookup ignores case when there is no exact match. Other code reads
            ' "uuid" as "UUID" and "Extranumerico1" as "ExtraNumerico1", so renaming these columns
            ' can break those lookups.
            Dim Columns() As String = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie",
                                       "RFCEmisor", "RFCReceptor", "RazonSocialEmisor", "RazonSocialReceptor",
                                       "Subtotal", "FullFileName", "Iva", "Total", "XML", "Folio", "TipoComprobante",
                                       "ResultMessage", "FileName", "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio",
                                       "Sucursal", "Version", "FormaDePago", "MetodoDePago", "TipoNomina",
                                       "ClaveNomina", "PeriocidadPago", "Cancelado", "Observacion1", "Observacion2", "Observacion3",
                                       "Observacion4", "Observacion5", "Observacion6", "Observacion7", "Observacion8", "Observacion9",
                                       "Observacion10", "Extranumerico1", "Extranumerico2", "Extranumerico3", "Extranumerico4", "Extranumerico5",
                                       "Extranumerico6", "Extranumerico7", "Extranumerico8", "Extranumerico9", "Extranumerico10"}
            For Each Col As String In Columns
                Dim Column As New DataColumn(Col)
                Table.Columns.Add(Column)
            Next

            Return Table
        Catch ex As Exception
            MessageBox.Show(String.Format("CreateSourceTable: {0}", ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Parses one .txt file into records and appends one grid row per record. It returns the grid's
    ''' whole table, not just the new rows, so callers that add several files must remember where
    ''' this file's rows begin.
    ''' </summary>
    Public Function ImportDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String,
                                 ByVal ProcessedPath As String, ByVal ErrorPath As String,
                                   ByRef BitacoraInfo As CLS_BitacoraInfo) As DataTable
        Try
            Dim ImportTxtFileBAL As New CLS_ImportTxtFileBAL

            'Procesamos el archivo txt
            Dim gMaestraInfoList As New List(Of CLS_gMaestraInfo)()
            ' CLS_ImportTxtFileBAL parses the file. It is also given the processed and error
            ' folders.
            gMaestraInfoList = ImportTxtFileBAL.ImportTxtFileBrinoTix(FilePath, ProcessedPath, ErrorPath)

            'Cargamos los datos en el gridview
            For Each gMaestra In gMaestraInfoList
                ' The row is created from m_DataSource but added to the grid source. This works
                ' because callers bind the two to the same table before calling.
                Dim row As DataRow = cargaSourceTable(gMaestra, m_DataSource, FilePath)
                TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(row)
                ' DoEvents keeps the form and the wait form drawing while large files are loaded.
                Application.DoEvents()
            Next


            ' On any exception the message is shown and Nothing is returned, which callers use to
            ' skip the file.
            Dim dt As DataTable = TryCast(ValidatedFilesGridControl.DataSource, DataTable)
            Return dt

        Catch ex As Exception
            MessageBox.Show(String.Format("ImportDocument: {0}", ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try
        Return Nothing
    End Function
#End Region

#Region "Sub Procedures"
    ''' <summary>
    ''' Loads general settings and the branch list and fills the path editors. If a branch list
    ''' exists, import runs per branch. If not, the branch picker is hidden and the three folder
    ''' editors are filled from the comma-separated ImportXmlPath setting.
    ''' </summary>
    Private Sub LoadImportOptions()
        generalConfigBAL = New CLS_GeneralConfigBAL
        ' The grid is bound before the branch is selected, because selecting a branch clears and
        ' fills the grid's table.
        m_GeneralConfigInfo = generalConfigBAL.GetGeneralConfig()

        m_DataSource = CreateSourceTable()
        ValidatedFilesGridControl.DataSource = m_DataSource

        If m_GeneralConfigInfo IsNot Nothing Then
            With m_GeneralConfigInfo
                ' The error and processed folders are created ahead of time, so
                ' MoverArchivoExcepcion and the parser have a target folder from the start.
                If (Not Directory.Exists(.ImportErrorPath)) Then
                    Directory.CreateDirectory(.ImportErrorPath)
                End If
                If (Not Directory.Exists(.ImportProcesedPath)) Then
                    Directory.CreateDirectory(.ImportProcesedPath)
                End If

                ImportErrorPathButtonEdit.Text = .ImportErrorPath
                ImportProcesedPathButtonEdit.Text = .ImportProcesedPath
            End With
        End If

        'Cargamos las sucursales si existen
        Dim bookbal As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        Dim booksucursales As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset = Nothing
        ' The branch list is read only when its book exists. Otherwise booksucursales stays
        ' Nothing and the folder editors are used instead.
        If bookbal.ChkifBookExists("aud_sucursales") Then
            booksucursales = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("aud_sucursales", "")
        End If

        If booksucursales IsNot Nothing AndAlso booksucursales.HeaderTable.Rows.Count > 0 Then
            SucursalLookUpEdit.Properties.DataSource = booksucursales.HeaderTable
            SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"
            ' Branch mode needs an ImportFilePath column. The change handler checks again and
            ' stops when the column is missing.
            If Not booksucursales.HeaderTable.Columns.Contains("ImportFilePath") Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePath] en el book [Aud_Sucursales].")
            End If
            ' A branch parameter turns this into an unattended run. The branch is selected, which
            ' imports its folder, and IsAutomatic makes Load close the form afterwards.
            If SucursalParam IsNot Nothing Then
                ' Load cleared bEnableEvents before calling here. Turning it back on lets
                ' SucursalLookUpEdit_EditValueChanged run when EditValue is set on the next line.
                bEnableEvents = True
                Me.SucursalLookUpEdit.EditValue = CDec(SucursalParam)
                Me.IsAutomatic = True
            End If
        Else
            ' With no branches, the branch picker is hidden and another ribbon group is shown, so
            ' import runs from the folder editors.
            SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            RibbonPageGroup2.Visible = True

            If m_GeneralConfigInfo IsNot Nothing Then
                With m_GeneralConfigInfo
                    Dim pathEmitidas As String = ""
                    Dim pathRecibidas As String = ""
                    Dim pathRecibos As String = ""

                    ' Each path is read in its own Try. A setting with fewer than three
                    ' comma-separated parts, or none at all, leaves the missing paths as ""
                    ' without hiding the ones that were found.
                    Try
                        pathEmitidas = m_GeneralConfigInfo.ImportXmlPath.Split(","c)(0)
                        If Not Directory.Exists(pathEmitidas) Then
                            ' A missing folder is moved onto the drive of the current directory
                            ' while keeping the rest of its path. For example, "D:\Xml\Emitidas"
                            ' with the current directory on C: becomes "C:\Xml\Emitidas".
                            Dim relativePath As String = pathEmitidas.Substring(Path.GetPathRoot(pathEmitidas).Length)
                            pathEmitidas = Path.GetPathRoot(Environment.CurrentDirectory) + relativePath
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        pathRecibidas = m_GeneralConfigInfo.ImportXmlPath.Split(","c)(1)
                        If Not Directory.Exists(pathRecibidas) Then
                            Dim relativePath As String = pathRecibidas.Substring(Path.GetPathRoot(pathRecibidas).Length)
                            pathRecibidas = Path.GetPathRoot(Environment.CurrentDirectory) + relativePath
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        pathRecibos = m_GeneralConfigInfo.ImportXmlPath.Split(","c)(2)
                        If Not Directory.Exists(pathRecibos) Then
                            Dim relativePath As String = pathRecibos.Substring(Path.GetPathRoot(pathRecibos).Length)
                            pathRecibos = Path.GetPathRoot(Environment.CurrentDirectory) + relativePath
                        End If
                    Catch ex As Exception
                    End Try
                    ' The first part holds issued files, the second received files and the third
                    ' receipts. SearchBarButtonItem_ItemClick later reads them in the same order.
                    Me.ImportXmlPathButtonEdit.Text = pathEmitidas
                    Me.ImportXMLRecibidasEdit.Text = pathRecibidas
                    Me.ImportXMLRecibosEdit.Text = pathRecibos
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Imports every .txt file under a folder, including subfolders, and keeps only files whose
    ''' creation time falls within the optional start and end dates. The grid is not cleared, so
    ''' rows from earlier folders stay, and each file's rows are imported right after they are
    ''' parsed.
    ''' </summary>
    Private Sub GetDirectoryFiles(ByVal Directory As String, ByVal MoveTXT As Boolean)
        Try
            SetProgramMessage("Obteniendo información del directorio...")
            ' The search includes all subfolders. Files are handled in the order GetFiles returns
            ' them.
            Dim files() As FileInfo = New IO.DirectoryInfo(Directory).GetFiles("*.txt", SearchOption.AllDirectories)

            ' When MoveTXT is False both folders are empty strings, so the parser and
            ' MoverArchivoExcepcion get no target folder.
            Dim ErrorPath As String = CStr(IIf(MoveTXT, ImportErrorPathButtonEdit.Text, String.Empty))
            Dim ProcessedPath As String = CStr(IIf(MoveTXT, ImportProcesedPathButtonEdit.Text, String.Empty))

            Dim generalConfigBAL As New CLS_GeneralConfigBAL
            SetProgramMessage("Obteniendo información de la configuración general...")
            ' These settings are loaded again for each call rather than taken from
            ' m_GeneralConfigInfo, so setting changes made since Load are used.
            Dim GeneralConfigInfo As CLS_GeneralConfigInfo = generalConfigBAL.GetGeneralConfig()

            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption("Obteniendo informacion del  comprobante")
            Application.DoEvents()

            Dim Counter As Integer = 1

            SetProgramMessage("Inicia el ciclo entre los documentos...")
            For Each File As FileInfo In files
                ' Both dates set means a closed range, and one date alone means an open range. For
                ' example, with only a start date set, any file created before it is skipped, and
                ' no end date applies.
                If FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" AndAlso
                    FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" Then

                    ' Or (not OrElse) tests both sides, which gives the same result here because
                    ' both are simple comparisons.
                    If File.CreationTime < FiniTextEdit.DateTime Or File.CreationTime > FfinTextEdit.DateTime Then
                        Continue For
                    End If

                ElseIf FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" Then
                    If File.CreationTime < FiniTextEdit.DateTime Then
                        Continue For
                    End If

                ElseIf FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" Then
                    If File.CreationTime > FfinTextEdit.DateTime Then
                        Continue For
                    End If
                End If

                ' The counter goes up only for files that pass the date filter, so "n de m" counts
                ' imported files against all .txt files found.
                SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Arhivos", Counter, files.Count))

                Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                ' ImportDocument returns the whole grid table, so only the rows added for this file
                ' are imported here.
                Dim FirstRow As Integer = TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count
                ' Capturing the row count first marks where this file's rows begin. For example,
                ' with 5 rows already in the grid and 3 records in the file, rows 5 to 7 are
                ' imported.
                Dim dt As DataTable = ImportDocument(GeneralConfigInfo, File.FullName, ProcessedPath, ErrorPath, BitacoraInfo)
                If dt Is Nothing Then Continue For

                Dim row As Integer = 0
                ' Only this file's rows are sent to ImportComprobante, so rows from earlier files
                ' are not imported a second time.
                For i As Integer = FirstRow To dt.Rows.Count - 1
                    Dim dr As DataRow = dt.Rows(i)
                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Comprobantes", row, dt.Rows.Count - FirstRow))
                    ImportComprobante(dr, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
                    row += 1
                Next

                ValidateFiles1GridView.FocusedRowHandle = Counter - 1
                Counter += 1
                Application.DoEvents()

            Next


        Catch ex As Exception
            ' The error is rethrown with its stack trace in the message, so the calling handler
            ' shows one combined message.
            Throw New Exception(String.Format("{0}: {1}{2}", ex.Message, vbCrLf, ex.StackTrace))
        Finally
            SetProgramMessage("")
            If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' Decides which database a row goes to by matching its emitter and receptor RFCs against the
    ''' company connection list. With no match the row is imported on the current connection. If
    ''' only one side matches, it is imported on that side's connection. If both match, Import runs
    ''' twice, once per database.
    ''' </summary>
    Private Sub ImportComprobante(ByVal Row As DataRow, ByVal Counter As Integer,
                                  ByVal BitacoraInfo As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_BitacoraInfo,
                                  ByVal ProcessedPath As String, ByVal ErrorPath As String)
        ' Import works against whatever LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        ' holds. The global is switched per company below and set back to the value saved
        ' here, so the next row starts from the same connection.
        Dim savedConnectionString As String = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        Try


            ' A new log object is made for each row. The two Import calls for one row share it, so
            ' the second call overwrites the first call's fields before its own save.
            BitacoraInfo = New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_BitacoraInfo

            Dim ComConBAL As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_ComConBAL
            Dim List As New List(Of LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_CompConInfo)

            Dim connEmisor = ""
            Dim connReceptor = ""

            List = ComConBAL.GetEntityObjects

            ' Every entry in the list is checked with no early exit, so when an RFC appears more
            ' than once, the last matching entry's connection is used.
            For Each obj In List

                If obj.RFC = Row("RFCEmisor") Then
                    connEmisor = obj.Conn
                End If

                If obj.RFC = Row("RFCReceptor") Then
                    connReceptor = obj.Conn
                End If

            Next

            ' The no-match case uses whatever connection is current, which the Finally block has
            ' set back to the saved value after the previous row.
            If connEmisor = "" AndAlso connReceptor = "" Then
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If

            ' The emitter is handled before the receptor. For example, with the emitter at
            ' connection A and the receptor at connection B, the row is saved first in A and then
            ' in B.
            If connEmisor <> "" Then
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = connEmisor
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            If connReceptor <> "" Then
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = connReceptor
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("ImportComprobante: {0}", ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
        Finally
            LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = savedConnectionString
        End Try
    End Sub

    ''' <summary>
    ''' Saves one grid row as an invoice unless it already exists or involves neither side of the
    ''' company. It writes the outcome to ResultMessage and IsValid, moves rejected files to the
    ''' error folder, and saves the log entry in every case.
    ''' </summary>
    Private Sub Import(ByVal Row As DataRow, ByVal Counter As Integer,
                       ByVal BitacoraInfo As CLS_BitacoraInfo, ByVal ProcessedPath As String, ByVal ErrorPath As String)
        Try

            Dim gMaestraBAL As New CLS_gMaestraBAL
            Dim gComprobanteInfo As CLS_gComprobanteInfo = Nothing
            Dim ComprobanteBal As New CLS_ComprobanteBAL
            Dim TrasladosBal As New CLS_gTrasladosBAL
            Dim RetencionesBal As New CLS_gRetencionesBAL
            Dim ioXmlBal As New CLS_IoXMLBAL

            ' The folders are read from the editors here, so these values replace the ones passed
            ' in.
            ErrorPath = ImportErrorPathButtonEdit.Text
            ProcessedPath = ImportProcesedPathButtonEdit.Text

            Dim IdgMaestra As Integer = 0

            Application.DoEvents()
            ' A record is found by its UUID. A match gives its gMaestra ID, which is then used to
            ' look up an existing invoice.
            Dim gMaestra As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUIDPreFacturas(CStr(Row("UUID")))

            ' No gMaestra record means a new one is built from the row. It is saved only later,
            ' and only if the company RFC check passes.
            If gMaestra Is Nothing Then
                ' Obtenemos el Emisor, en caso de no existir, el sistema la crea.
                gMaestra = CreategMaestraObject(Row, CompanyInfo)
            Else
                IdgMaestra = gMaestra.ID
                gComprobanteInfo = ComprobanteBal.GetEntityObject(IdgMaestra)

            End If


            ' A saved invoice for this gMaestra makes the row a duplicate. Only when there is none
            ' is a new invoice saved.
            If gComprobanteInfo Is Nothing Then
                ' The company must be the emitter or the receptor. Otherwise the record is
                ' rejected and its file is moved to the error folder.
                If CompanyInfo.Rfc = Row("RFCEmisor") OrElse CompanyInfo.Rfc = Row("RFCReceptor") Then
                    ' Address and seal fields are left empty because the grid row does not carry
                    ' them. IdgMaestra reuses the existing ID when there is one; otherwise
                    ' SavePreFacturas saves the new gMaestra first and its result is used as the
                    ' ID.
                    gComprobanteInfo = New CLS_gComprobanteInfo With {
                        .CondicionesDePago = "",
                        .Descuento = 0.0,
                        .EmisorCalle = "",
                        .EmisorCodigoPostal = "",
                        .EmisorColonia = "",
                        .EmisorEstado = "",
                        .EmisorMunicipio = "",
                        .EmisorNoExterior = "",
                        .EmisorPais = "",
                        .EmisorRazonSocial = CStr(Row("RazonSocialEmisor")),
                        .EmisorRFC = CStr(Row("RFCEmisor")),
                        .InvoiceDate = CDate(Row("FechaFacturacion")),
                        .FechaTimbrado = CDate(Row("FechaTimbrado")),
                        .Folio = CStr(Row("Folio")),
                        .FormaDePago = CStr(Row("FormaDePago")),
                        .IdgMaestra = CInt(If(IdgMaestra > 0, IdgMaestra, gMaestraBAL.SavePreFacturas(gMaestra, CStr(Row("FullFileName")), Nothing))),
                        .NoCertificadoSAT = "",
                        .ReceptorCalle = "",
                        .ReceptorCodigoPostal = "",
                        .ReceptorColonia = "",
                        .ReceptorEstado = "",
                        .ReceptorMunicipio = "",
                        .ReceptorNoExterior = "",
                        .ReceptorPais = "",
                        .ReceptorRazonSocial = CStr(Row("RazonSocialReceptor")),
                        .ReceptorRFC = CStr(Row("RFCReceptor")),
                        .SelloCFD = "",
                        .SelloSAT = "",
                        .Serie = CStr(Row("Serie")),
                        .Subtotal = CDbl(Row("Subtotal")),
                        .Total = CDbl(Row("Total")),
                        .UUID = Row("UUID").ToString().ToUpper
                    }

                    ' The invoice is saved only after IdgMaestra is resolved, so it always points
                    ' to a saved gMaestra record.
                    ComprobanteBal.SaveLayoutPreFacturas(gComprobanteInfo)

                    ' An accepted row keeps its IsValid value from cargaSourceTable and is not
                    ' colored.
                    Row("ResultMessage") = "Importado ok"
                    BitacoraInfo.IdgMaestra = gComprobanteInfo.IdgMaestra
                    BitacoraInfo.Message = CStr(Row("ResultMessage"))
                Else
                    ' IsValid 2 marks the row for the red style in RowStryle, and the log entry
                    ' records the rejection.
                    Row("ResultMessage") = "El comprobante no fue emitido por ni para esta empresa"
                    Row("IsValid") = 2
                    BitacoraInfo.IdgMaestra = IdgMaestra
                    BitacoraInfo.Message = CStr(Row("ResultMessage"))

                    MoverArchivoExcepcion(ProcessedPath, ErrorPath, CStr(Row("FileName")))
                End If
            Else
                ' A duplicate is reported with its serie and folio. For example, serie A and folio
                ' 15 give "Ya existe el comprobante A-15".
                Row("ResultMessage") = $"Ya existe el comprobante {Row("Serie")}-{Row("Folio")}"
                Row("IsValid") = 2
                BitacoraInfo.IdgMaestra = IdgMaestra
                BitacoraInfo.Message = CStr(Row("ResultMessage"))

                MoverArchivoExcepcion(ProcessedPath, ErrorPath, CStr(Row("FileName")))
            End If

        Catch ex As Exception
            ' The row is marked failed with the exception message, and the log entry still saves
            ' in Finally.
            MessageBox.Show(String.Format("Import: {0}", ex.StackTrace, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = CStr(Row("ResultMessage"))
        Finally
            Application.DoEvents()
            ValidateFiles1GridView.FocusedRowHandle = Counter - 2
            ' The log entry is saved for every path through this method, including after
            ' exceptions.
            BitacoraBal.Save(BitacoraInfo)
        End Try
    End Sub

    'Función para validar solo para Facturas de PAGO ya que el sistema hace la conversión a ingreso de estas. 
    Public Shared Function ValidarTipoComprobante(Origen As String, TipoComprobante As String) As String
        ' For payment records the document type becomes "pago" no matter what the file says. Other
        ' sources keep their type.
        If Origen.ToUpper.Equals("PAGOS") Then
            Return "pago"
        Else
            Return TipoComprobante
        End If
    End Function

    ''' <summary>
    ''' A payment record is reassigned by the company RFC: to Clientes when the company issued it,
    ''' or to Proveedores when the company received it. If it matches neither, or the source is not
    ''' Pagos, the source is returned unchanged.
    ''' </summary>
    Public Shared Function ValidarOrigen(Origen As String, RfcEmpresa As String, RfcEmisor As String, RfcReceptor As String) As String
        If Origen.ToUpper.Equals("PAGOS") Then
            If RfcEmpresa.Equals(RfcEmisor) Then
                Return "Clientes"
            ElseIf RfcEmpresa.Equals(RfcReceptor) Then
                Return "Proveedores"
            End If
        End If
        Return Origen
    End Function


    'Carga los datos en el gridview
    Private Function cargaSourceTable(ByVal gMaestra As CLS_gMaestraInfo, ByVal DT As DataTable, ByVal FilePath As String) As DataRow
        Dim DataRow As DataRow = DT.NewRow
        Dim FileName = New FileInfo(FilePath).Name

        ' If the settings are missing, Year stays 0 and Month stays "".
        Dim Year As Integer
        Dim Month As String = ""

        Dim generalConfig As New CLS_GeneralConfigInfo
        Dim generalConfigDal As New CLS_GeneralConfigDAL
        Try
            generalConfig = generalConfigDal.GetEntityObjects()

            If Not generalConfig Is Nothing Then
                ' Only the exact text "Fecha de Timbrado" selects the stamp date; any other value
                ' uses the invoice date. For example, a stamp date in March gives Month "Marzo".
                If generalConfig.TipoFecha = "Fecha de Timbrado" Then
                    Year = DateAndTime.Year(gMaestra.FechaTimbrado)
                    Month = MesEsp(DateAndTime.Month(gMaestra.FechaTimbrado))
                Else
                    Year = DateAndTime.Year(gMaestra.FechaFacturacion)
                    Month = MesEsp(DateAndTime.Month(gMaestra.FechaFacturacion))
                End If
            End If


            With gMaestra
                DataRow("FechaFacturacion") = .FechaFacturacion
                DataRow("FechaTimbrado") = .FechaTimbrado
                ' "1" and "0" mark the parser's validity result. Import later sets 2 for rejected
                ' rows.
                DataRow("IsValid") = IIf(.IsValid, "1", "0")
                DataRow("Origen") = .Origen
                DataRow("uuid") = .uuid.ToUpper()
                DataRow("Serie") = .Serie
                DataRow("RFCEmisor") = .RFCEmisor
                DataRow("RFCReceptor") = .RFCReceptor
                DataRow("RazonSocialEmisor") = .RazonSocialEmisor
                DataRow("RazonSocialReceptor") = .RazonSocialReceptor
                DataRow("Subtotal") = .Subtotal
                DataRow("FullFileName") = FilePath
                DataRow("Iva") = .Iva
                DataRow("Total") = .Total
                DataRow("XML") = ""
                DataRow("Folio") = .Folio
                DataRow("TipoComprobante") = .TipoComprobante.ToLower
                DataRow("ResultMessage") = ""
                DataRow("FileName") = FileName
                DataRow("IdBitacora") = ""
                DataRow("Anio") = Year
                DataRow("Mes") = Month
                DataRow("Moneda") = .Moneda
                DataRow("TipoCambio") = .TipoDeCambio
                ' The branch number comes from the column default set by the branch handler. When
                ' no default is set it is DBNull and the cell becomes "".
                DataRow("Sucursal") = If(IsDBNull(DT.Columns("Sucursal").DefaultValue), "", DT.Columns("Sucursal").DefaultValue)
                DataRow("Version") = .Version
                DataRow("FormaDePago") = .FormaDePago
                DataRow("MetodoDePago") = .MetodoDePago
                DataRow("TipoNomina") = .TipoNomina
                DataRow("ClaveNomina") = .ClaveNomina
                DataRow("PeriocidadPago") = .PeriodicidadPago
                DataRow("Cancelado") = .Cancelado
                DataRow("Observacion1") = .Observaciones1
                DataRow("Observacion2") = .Observaciones2
                DataRow("Observacion3") = .Observaciones3
                DataRow("Observacion4") = .Observaciones4
                DataRow("Observacion5") = .Observaciones5
                DataRow("Observacion6") = .Observaciones6
                DataRow("Observacion7") = .Observaciones7
                DataRow("Observacion8") = .Observaciones8
                DataRow("Observacion9") = .Observaciones9
                DataRow("Observacion10") = .Observaciones10
                DataRow("ExtraNumerico1") = .ExtraNumerico1
                DataRow("ExtraNumerico2") = .ExtraNumerico2
                DataRow("ExtraNumerico3") = .ExtraNumerico3
                DataRow("ExtraNumerico4") = .ExtraNumerico4
                DataRow("ExtraNumerico5") = .ExtraNumerico5
                DataRow("ExtraNumerico6") = .ExtraNumerico6
                DataRow("ExtraNumerico7") = .ExtraNumerico7
                DataRow("ExtraNumerico8") = .ExtraNumerico8
                DataRow("ExtraNumerico9") = .ExtraNumerico9
                DataRow("ExtraNumerico10") = .ExtraNumerico10
            End With

            Return DataRow
        Catch ex As Exception
            MessageBox.Show(String.Format("CargaSourceTable: {0}", ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a gMaestra record from a grid row. It trims text, normalizes the source name, and
    ''' applies the payment rules. The row must hold all the columns from CreateSourceTable, because
    ''' the string and number conversions throw on missing or empty values, and the exception is
    ''' passed on to the caller.
    ''' </summary>
    Public Shared Function CreategMaestraObject(ByVal Row As DataRow, ByVal CompanyInfo As CLS_CompaniaInfo) As CLS_gMaestraInfo
        Try

            If Not Row Is Nothing Then
                Dim gMaestra As New CLS_gMaestraInfo
                Dim AgrupacionBal As New CLS_AgrupacionesBAL

                With gMaestra
                    .FechaTimbrado = CDate(Row("FechaTimbrado"))
                    .Folio = If(Row("Folio") IsNot DBNull.Value, Row("Folio").ToString.Trim(), "")
                    .FechaFacturacion = CDate(Row("FechaFacturacion"))
                    .Iva = CType(Row("Iva"), Double)

                    ' Matching ignores case and accepts singular, plural and accented forms. For
                    ' example, "PROVEEDOR" becomes "Proveedores". Any other value leaves Origen
                    ' without a value set here.
                    Select Case Row("Origen").ToString().ToLower()
                        Case "cliente", "clientes"
                            .Origen = "Clientes"
                        Case "proveedor", "proveedores"
                            .Origen = "Proveedores"
                        Case "pagos", "pago"
                            .Origen = "Pagos"
                        Case "recibonomina", "recibos de nómina", "recibo de nómina", "recibosnomina", "recibos de nomina", "recibo de nomina"
                            .Origen = "Recibos de Nómina"
                    End Select

                    .RazonSocialEmisor = Row("RazonSocialEmisor").ToString.Trim
                    .RazonSocialReceptor = Row("RazonSocialReceptor").ToString.Trim
                    .RFCEmisor = Row("RFCEmisor").ToString.Trim
                    .RFCReceptor = Row("RFCReceptor").ToString.Trim
                    .Serie = If(Row("Serie") IsNot DBNull.Value, Row("Serie").ToString(), "")
                    .Subtotal = CType(Row("Subtotal"), Double)
                    .Total = CType(Row("Total"), Double)
                    .uuid = Row("uuid").ToString().ToUpper()
                    .XML = Row("XML").ToString()
                    .VersionCFDI = Row("Version").ToString
                    .ClaveNomina = CStr(Row("ClaveNomina"))
                    .TipoNomina = CStr(Row("TipoNomina"))
                    .TipoComprobante = CStr(Row("TipoComprobante"))
                    .Año = CInt(Row("Anio"))
                    .Mes = CStr(Row("Mes"))
                    .Moneda = Row("Moneda").ToString.Trim()
                    ' The exchange rate is set only when the cell holds a number. A blank or text
                    ' value leaves the property unset.
                    If IsNumeric(Row("TipoCambio")) Then
                        .TipoDeCambio = CDbl(IIf(IsDBNull(Row("TipoCambio")), 0, Row("TipoCambio")))
                    End If
                    .Informacion = "No se ha validado este documento."
                    ' The document type must be fixed before the source is rewritten. Once
                    ' ValidarOrigen turns "Pagos" into Clientes or Proveedores, the payment check
                    ' would no longer match.
                    .TipoComprobante = ValidarTipoComprobante(.Origen, .TipoComprobante)
                    .Origen = ValidarOrigen(.Origen, CompanyInfo.Rfc, .RFCEmisor, .RFCReceptor)

                    .Cancelado = CBool(Row("Cancelado"))
                    .FormaDePago = CStr(Row("FormaDePago"))
                    .MetodoDePago = CStr(Row("MetodoDePago"))
                    .Observaciones1 = CStr(Row("Observacion1"))
                    .Observaciones2 = CStr(Row("Observacion2"))
                    .Observaciones3 = CStr(Row("Observacion3"))
                    .Observaciones4 = CStr(Row("Observacion4"))
                    .Observaciones5 = CStr(Row("Observacion5"))
                    .Observaciones6 = CStr(Row("Observacion6"))
                    .Observaciones7 = CStr(Row("Observacion7"))
                    .Observaciones8 = CStr(Row("Observacion8"))
                    .Observaciones9 = CStr(Row("Observacion9"))
                    .Observaciones10 = CStr(Row("Observacion10"))
                    .ExtraNumerico1 = CStr(Row("ExtraNumerico1"))
                    .ExtraNumerico2 = CStr(Row("ExtraNumerico2"))
                    .ExtraNumerico3 = CStr(Row("ExtraNumerico3"))
                    .ExtraNumerico4 = CStr(Row("ExtraNumerico4"))
                    .ExtraNumerico5 = CStr(Row("ExtraNumerico5"))
                    .ExtraNumerico6 = CStr(Row("ExtraNumerico6"))
                    .ExtraNumerico7 = CStr(Row("ExtraNumerico7"))
                    .ExtraNumerico8 = CStr(Row("ExtraNumerico8"))
                    .ExtraNumerico9 = CStr(Row("ExtraNumerico9"))
                    .ExtraNumerico10 = CStr(Row("ExtraNumerico10"))

                End With

                Return gMaestra
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns a month number from 1 to 12 into its Spanish name. Any other number gives "".
    ''' </summary>
    Public Function MesEsp(ByVal Op As Integer) As String
        Dim NomMes As String = ""
        Select Case Op
            Case 1
                NomMes = "Enero"
            Case 2
                NomMes = "Febrero"
            Case 3
                NomMes = "Marzo"
            Case 4
                NomMes = "Abril"
            Case 5
                NomMes = "Mayo"
            Case 6
                NomMes = "Junio"
            Case 7
                NomMes = "Julio"
            Case 8
                NomMes = "Agosto"
            Case 9
                NomMes = "Septiembre"
            Case 10
                NomMes = "Octubre"
            Case 11
                NomMes = "Noviembre"
            Case 12
                NomMes = "Diciembre"
        End Select
        Return NomMes
    End Function

    ''' <summary>
    ''' Moves a rejected file from this month's processed subfolder to the error subfolder for the
    ''' same month. If the file is not in the processed subfolder, nothing is moved.
    ''' </summary>
    Public Sub MoverArchivoExcepcion(ByVal ProcessedPath As String, ByVal ErrorPath As String, ByVal FileName As String)
        ' The "_yyyyMM" pattern adds a subfolder named with an underscore, the four-digit year and
        ' the two-digit month.
        ProcessedPath += String.Format("\{0}", Format(Now, "_yyyyMM"))
        ErrorPath += String.Format("\{0}", Format(Now, "_yyyyMM"))

        If Not Directory.Exists(ErrorPath) Then
            Directory.CreateDirectory(ErrorPath)
        End If

        Dim origFile As String = Path.Combine(ProcessedPath, FileName)
        Dim newFile As String = Path.Combine(ErrorPath, FileName)

        ' An old copy in the error folder is deleted only when there is a file to replace it,
        ' because File.Move fails if the target already exists.
        If File.Exists(newFile) AndAlso File.Exists(origFile) Then
            File.Delete(newFile)
        End If

        If File.Exists(origFile) Then
            File.Move(origFile, newFile)
        End If
    End Sub

    ''' <summary>
    ''' Sets the received-files folder, but only after the dialog is confirmed with a non-empty
    ''' path.
    ''' </summary>
    Private Sub ImportXMLRecibidasEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ImportXMLRecibidasEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the receipts folder in the same way, so a cancelled dialog leaves the editor unchanged.
    ''' </summary>
    Private Sub ImportXMLRecibosEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ImportXMLRecibosEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


#End Region

End Class
