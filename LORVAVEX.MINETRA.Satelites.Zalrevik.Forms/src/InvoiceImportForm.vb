' Imports invoice records from text files into the database and shows each record's outcome in a
' grid. The Load handler checks the company data and then runs LoadImportOptions, which fills the
' folder edits and the branch selector. A single-file import or a folder scan (GetDirectoryFiles)
' calls ImportDocument, which parses the file and has cargaSourceTable turn each parsed record
' into a row of the grid's table. Each row then goes through ImportComprobante, which picks a
' database by RFC and calls Import to save the master and comprobante records and write a log
' entry. Rejected or failed rows get IsValid "2", which RowStyle draws in salmon, and rejected
' files are moved to the error folder. The handlers share the bEnableEvents flag as a busy guard,
' the grid's DataSource table and, for a short time, the global CONFIG.SystemConnectionString.
Option Explicit On
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout.Utils
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Public Class InvoiceImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
    ''' <summary>
    ''' Grid table built by CreateSourceTable and replaced on each load, scan or import.
    ''' cargaSourceTable creates rows from this table, and ImportDocument adds them to the grid's
    ''' DataSource, so both must refer to the same table object.
    ''' </summary>
    Private m_DataSource As DataTable = Nothing
    ''' <summary>
    ''' Created and filled once in LoadImportOptions. m_GeneralConfigInfo stays Nothing if no
    ''' general configuration is returned, and it is what the single-file import passes to
    ''' ImportDocument.
    ''' </summary>
    Private m_GeneralConfigBAL As Core.BusinessLayer.CLS_GeneralConfigBAL
    Private m_GeneralConfigInfo As CLS_GeneralConfigInfo
    ''' <summary>
    ''' CompanyInfo is replaced in the Load handler. Import compares its Rfc with the issuer and
    ''' receiver RFCs of each row to decide whether the record belongs to this company.
    ''' </summary>
    Dim CompanyBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
    Dim CompanyInfo As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
    Private m_ConnectionString As String

    ''' <summary>
    ''' When set before the form loads, LoadImportOptions converts it with CDec and preselects that
    ''' branch, so it must hold numeric text.
    ''' </summary>
    Public Property SucursalParam As String

    Public Property ConnectionString As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the UI thread's culture to es-MX first, so the later CDate and CDbl conversions of grid
    ''' values follow that culture's date and number formats.
    ''' </summary>
    Private Sub InvoiceImportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-MX")

        Try
            ' With no company data the form cannot check RFCs. It offers to open the company setup
            ' book and then closes whatever the user answers. Exit Sub stops the option loading
            ' below.
            CompanyInfo = CompanyBAL.GetCompaniaInfo
            If CompanyInfo Is Nothing Then
                If MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbCrLf), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Dim objBook As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                    objBook = (New CoreFoundation.eBook.BusinessLayer.CLS_Book).GetBook("eFact_CompanyInfo")
                    Using bookform As New WinForms.eBook.CompanyInfoForm
                        bookform.BookId = objBook.Id
                        bookform.ShowDialog()
                    End Using
                End If
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        ' Both flags are cleared while the options load, so handlers raised by control setup
        ' return early. The Finally block restores them even when LoadImportOptions throws.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                SetProgramMessage("Cargando módulo.")
                FormNameBarStaticItem.Caption = Me.Name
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
    ''' Imports one chosen text file. It binds a fresh table, lets ImportDocument fill it with the
    ''' parsed records, then passes each row through ImportComprobante while the wait form shows the
    ''' progress.
    ''' </summary>
    Private Sub ImportTXTBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportTXTBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")
            Try

                Dim strFilePath As String = WinForms.Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Importacion de txt", "txt files (*.txt)|*.txt", ".txt")

                If Not String.IsNullOrWhiteSpace(strFilePath) Then

                    'Mostramos la barra de progreso
                    SplashScreenManager2.ShowWaitForm()
                    SplashScreenManager2.SetWaitFormCaption("Obteniendo información")
                    SplashScreenManager2.SetWaitFormDescription("Validando txt...")

                    ' A new table on each import, so the rows from earlier runs leave the grid.
                    m_DataSource = CreateSourceTable()

                    ValidatedFilesGridControl.DataSource = m_DataSource
                    Dim strErrorPath As String = ImportErrorPathButtonEdit.Text
                    Dim strProcessedPath As String = ImportProcesedPathButtonEdit.Text

                    Dim Bitacora As Core.EntityObjects.CLS_BitacoraInfo = Nothing

                    ' A 1-based counter used for the progress text and passed on as Counter.
                    ' Import focuses grid row Counter - 2, so for the first row (i = 1) that
                    ' handle is -1.
                    Dim i As Integer = 1

                    ' ImportDocument returns the grid's table. Here that table was just created,
                    ' so dt holds only this file's rows.
                    Dim dt As DataTable = ImportDocument(m_GeneralConfigInfo, strFilePath, strProcessedPath, strErrorPath, Bitacora)

                    For Each _drow As DataRow In dt.Rows


                        'para cargar la barra de progreso
                        SplashScreenManager2.SetWaitFormCaption("Importando comprobantes")
                        SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", i, dt.Rows.Count))

                        ImportComprobante(_drow, i, Bitacora, strProcessedPath, strErrorPath)

                        i += 1

                    Next


                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                SetProgramMessage("")
                ' The wait form is closed only if it is visible, because an exception or a
                ' cancelled dialog can stop the handler before ShowWaitForm runs.
                If SplashScreenManager2.IsSplashFormVisible Then
                    SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid and scans a folder that the user picks, including its subfolders.
    ''' GetDirectoryFiles rethrows any error with its stack trace folded into the message, and the
    ''' Catch here shows it.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource
                Dim selectedPath As String = WinForms.Common.Classes.CLS_Directory.SelectPath
                If Not String.IsNullOrEmpty(selectedPath) Then
                    GetDirectoryFiles(selectedPath, True)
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
                ' TryCast gives Nothing when the grid source is not a DataTable. .Rows then
                ' throws, and the Catch below reports it.
                If TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count > 0 Then
                    Dim strErrorPath As String = ImportErrorPathButtonEdit.Text
                    Dim strProcessedPath As String = ImportProcesedPathButtonEdit.Text
                    Dim Bitacora As New Core.EntityObjects.CLS_BitacoraInfo()
                    'para la carga de la barra de progreso
                    SplashScreenManager2.ShowWaitForm()
                    SplashScreenManager2.SetWaitFormCaption("Importando al sistema.")

                    For Each _drow As DataRow In TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows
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
    ''' Scans up to three folders, taken from the three path edits, without resetting the grid, so
    ''' their rows are added to the current table. A folder whose text equals an earlier edit's text
    ''' is skipped so the same files are not read twice. The check is plain string equality, so
    ''' "C:\X" and "C:\X\" count as different folders.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text) Then
            If Directory.Exists(ImportXmlPathButtonEdit.Text) Then
                GetDirectoryFiles(ImportXmlPathButtonEdit.Text, True)
            End If
        End If
        If Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text) Then
            If ImportXMLRecibidasEdit.Text <> ImportXmlPathButtonEdit.Text Then
                If Directory.Exists(ImportXMLRecibidasEdit.Text) Then
                    GetDirectoryFiles(ImportXMLRecibidasEdit.Text, True)
                End If
            End If
        End If
        If Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text) Then
            If ImportXMLRecibosEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso ImportXMLRecibosEdit.Text <> ImportXMLRecibidasEdit.Text Then
                If Directory.Exists(ImportXMLRecibosEdit.Text) Then
                    GetDirectoryFiles(ImportXMLRecibosEdit.Text, True)
                End If
            End If
        End If
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub

    Private Sub ExcelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub

    ''' <summary>
    ''' Colours rejected or failed rows. The columns are untyped and so hold strings, so the integer
    ''' 2 that Import writes is stored as "2". Rows that cargaSourceTable marked "1" or "0" keep the
    ''' default look. Negative row handles, such as group rows, are skipped.
    ''' </summary>
    Private Sub RowStryle(sender As System.Object, e As RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        Try
            If e.RowHandle >= 0 AndAlso Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns.Item("IsValid"))) Then
                Dim _isValid As String = CType(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns.Item("IsValid")), String)
                If Not String.IsNullOrEmpty(_isValid) Then
                    If _isValid = "2" Then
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
    ''' Shared by three edits; sender is the one clicked. A cancel leaves the edit as it was.
    ''' </summary>
    Private Sub ImportXmlPathButtonEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportProcesedPathButtonEdit.ButtonClick, ImportXmlPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' When the branch changes, it loads that branch's import folder from the lookup's data table,
    ''' clears the grid and rescans. The Exit Sub inside the Try still runs the Finally, so
    ''' bEnableEvents is restored.
    ''' </summary>
    Private Sub SucursalLookUpEdit_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SucursalLookUpEdit.EditValueChanged
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Me.SetProgramMessage("Cargamos la configuración de la sucursal a importar...")
                ' An empty or non-numeric selection only shows a warning and leaves the grid as it
                ' is.
                If SucursalLookUpEdit.EditValue IsNot Nothing AndAlso IsNumeric(SucursalLookUpEdit.EditValue) Then
                    Dim sucursalId As Integer = CInt(SucursalLookUpEdit.EditValue)
                    Dim SucursalesDT As DataTable = SucursalLookUpEdit.Properties.DataSource

                    If SucursalesDT IsNot Nothing AndAlso SucursalesDT.Rows.Count > 0 Then
                        If Not SucursalesDT.Columns.Contains("ImportFilePath") Then
                            MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePath] del book [aud_sucursal]")
                            Exit Sub
                        End If
                        ' Finds the branch by its NUM_DOC value. For example, sucursalId 7 gives
                        ' the filter "NUM_DOC = 7". If no row matches, nothing changes.
                        Dim _rows() As DataRow = SucursalesDT.Select(String.Format("NUM_DOC = {0}", sucursalId), "", DataViewRowState.CurrentRows)
                        If _rows IsNot Nothing AndAlso _rows.Length > 0 Then
                            ImportXmlPathButtonEdit.EditValue = _rows(0)("ImportFilePath").ToString()
                            'RECORREMOS DE NUEVO EL GRID TODA VEZ QUE YA CAMBIAMOS EL IMPORTPATH
                            Dim dt As DataTable = ValidatedFilesGridControl.DataSource
                            ' Clear removes the rows but keeps the columns, so the default branch
                            ' set on the next line applies to every row that the rescan adds.
                            dt.Clear()
                            ' cargaSourceTable reads this DefaultValue to stamp each new row with
                            ' the selected branch.
                            dt.Columns("Sucursal").DefaultValue = sucursalId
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
    ''' Builds the grid schema of 32 columns. A DataColumn created from a name alone is of type
    ''' String, so every value stored in it is kept as text and is read back with CDate, CDbl or
    ''' CBool. Column lookup by name ignores case, so "uuid" can also be read as "UUID".
    ''' </summary>
    Private Function CreateSourceTable() As DataTable

        Dim _dt As New DataTable

        Dim s() = New String() {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen",
                                "uuid", "Serie", "RFCEmisor", "RFCReceptor", "RazonSocialEmisor",
                                "RazonSocialReceptor", "Subtotal", "FullFileName", "Iva", "Total",
                                "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName", "IdBitacora", "Anio",
                                "Mes", "Moneda", "TipoCambio", "Sucursal", "Version", "FormaDePago", "MetodoDePago", "TipoNomina", "ClaveNomina", "PeriocidadPago", "Cancelado"}

        For Each item In s
            Dim column_ As New DataColumn(item)
            _dt.Columns.Add(column_)
        Next

        Return _dt

    End Function

    ''' <summary>
    ''' Parses the text file into master records and appends one grid row per record. The row comes
    ''' from m_DataSource's NewRow, and a DataRow can be added only to the table that created it, so
    ''' this relies on m_DataSource being the grid's DataSource. It returns the whole grid table,
    ''' rows from earlier calls included.
    ''' </summary>
    Public Function ImportDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As Core.EntityObjects.CLS_BitacoraInfo) As DataTable

        Dim _importDocument As New Core.BusinessLayer.CLS_ImportTxtFileBAL

        Dim gMaestraInfo As New List(Of CLS_gMaestraInfo)


        gMaestraInfo = _importDocument.ImportTxtFile(FilePath, ProcessedPath, ErrorPath)

        For Each M As CLS_gMaestraInfo In gMaestraInfo

            Dim drow As DataRow = cargaSourceTable(M, m_DataSource, FilePath)

            TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(drow)
            ' Lets the grid repaint and the wait form update between records.
            System.Windows.Forms.Application.DoEvents()

        Next M

        Return TryCast(ValidatedFilesGridControl.DataSource, DataTable)

    End Function

    ''' <summary>
    ''' Loads the general configuration, rebinds an empty grid and creates the error and processed
    ''' folders if they are missing. It then either binds the branch lookup or, when there is no
    ''' branch book with rows, fills the three XML folder edits from the configuration.
    ''' </summary>
    Private Sub LoadImportOptions()

        m_GeneralConfigBAL = New Core.BusinessLayer.CLS_GeneralConfigBAL
        m_GeneralConfigInfo = m_GeneralConfigBAL.GetGeneralConfig


        'Creamos la tabla que sera el datasource del grid
        m_DataSource = CreateSourceTable()
        'Asignamos el grid al datasource creado
        ValidatedFilesGridControl.DataSource = m_DataSource
        If m_GeneralConfigInfo IsNot Nothing Then
            With m_GeneralConfigInfo
                ' An empty or null path makes CreateDirectory throw, and the Load handler's Catch
                ' then reports it.
                If Not Directory.Exists(.ImportErrorPath) Then Directory.CreateDirectory(.ImportErrorPath)
                If Not Directory.Exists(.ImportProcesedPath) Then Directory.CreateDirectory(.ImportProcesedPath)
                ImportErrorPathButtonEdit.Text = .ImportErrorPath
                ImportProcesedPathButtonEdit.Text = .ImportProcesedPath
            End With
        End If
        Dim _book As New CoreFoundation.eBook.BusinessLayer.CLS_Book
        Dim SucursalBAL As CoreFoundation.eBook.BusinessLayer.CLS_BookDataset = Nothing
        ' The branch dataset is built only after checking that the book exists by name. Otherwise
        ' SucursalBAL stays Nothing and the else branch runs.
        If _book.ChkifBookExists("aud_sucursales") Then
            SucursalBAL = New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("aud_sucursales", "")
        End If

        If SucursalBAL IsNot Nothing AndAlso SucursalBAL.HeaderTable.Rows.Count > 0 Then
            SucursalLookUpEdit.Properties.DataSource = SucursalBAL.HeaderTable
            SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            ' SucursalLookUpEdit_EditValueChanged relies on the value member being NUM_DOC, both
            ' for its Select filter and for the numeric check.
            SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"

            If Not SucursalBAL.HeaderTable.Columns.Contains("ImportFilePath") Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePath] en el book [Aud_Sucursales].")
            End If

            If SucursalParam IsNot Nothing Then
                ' bEnableEvents is False while Load runs, so it is set back to True here. The
                ' EditValue change on the next line then runs the branch handler, which rescans
                ' that branch's folder during load.
                bEnableEvents = True
                SucursalLookUpEdit.EditValue = CDec(SucursalParam)
                End
            End If

        Else
            ' With no branch book, the branch selector is hidden and RibbonPageGroup2 is shown
            ' instead.
            SucursalLayoutControlItem.Visibility = LayoutVisibility.Never
            RibbonPageGroup2.Visible = True


            If m_GeneralConfigInfo IsNot Nothing Then
                With m_GeneralConfigInfo
                    Dim value As String = ""
                    Dim value_recibidas As String = ""
                    Dim value_nominas As String = ""

                    Try
                        ' ImportXmlPath holds up to three comma-separated folders. Positions 0, 1
                        ' and 2 go to ImportXmlPathButtonEdit, ImportXMLRecibidasEdit and
                        ' ImportXMLRecibosEdit. A missing position or a null path throws inside
                        ' the Try, and the empty Catch leaves that value as "".
                        value = .ImportXmlPath.Split(","c)(0)
                        ' A folder that is not found keeps its path but takes the drive of the
                        ' current directory. For example, a missing "D:\Xml\In" with the program
                        ' run from C:\App becomes "C:\Xml\In". The new path is not checked again.
                        If Not Directory.Exists(value) Then
                            Dim _pathroot As String = System.IO.Path.GetPathRoot(value)
                            Dim _value As String = value.Substring(_pathroot.Length)
                            value = System.IO.Path.GetPathRoot(Environment.CurrentDirectory) & _value
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        value_recibidas = .ImportXmlPath.Split(","c)(1)
                        If Not Directory.Exists(value_recibidas) Then
                            Dim _pathroot As String = System.IO.Path.GetPathRoot(value_recibidas)
                            Dim _value_recibidas As String = value_recibidas.Substring(_pathroot.Length)
                            value_recibidas = System.IO.Path.GetPathRoot(Environment.CurrentDirectory) & _value_recibidas
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        value_nominas = .ImportXmlPath.Split(","c)(2)
                        If Not Directory.Exists(value_nominas) Then
                            Dim _pathroot As String = System.IO.Path.GetPathRoot(value_nominas)
                            Dim _value_nominas As String = value_nominas.Substring(_pathroot.Length)
                            value_nominas = System.IO.Path.GetPathRoot(Environment.CurrentDirectory) & _value_nominas
                        End If
                    Catch ex As Exception

                    End Try

                    ImportXmlPathButtonEdit.Text = value
                    ImportXMLRecibidasEdit.Text = value_recibidas
                    ImportXMLRecibosEdit.Text = value_nominas

                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds every .txt file under Directory, subfolders included, drops those outside the optional
    ''' creation-date range and imports each remaining file through ImportDocument and
    ''' ImportComprobante. With MoveTXT False, empty error and processed paths are passed on, but
    ''' every call in this form passes True.
    ''' </summary>
    Private Sub GetDirectoryFiles(ByVal Directory As String, ByVal MoveTXT As Boolean)

        Try
            SetProgramMessage("Obteniendo información del directorio...")
            Dim Files() As System.IO.FileInfo = New System.IO.DirectoryInfo(Directory).GetFiles("*.txt", SearchOption.AllDirectories)

            Dim ErrorPath As String = CType(IIf(MoveTXT, ImportErrorPathButtonEdit.Text, String.Empty), String)
            Dim ProcessedPath As String = CType(IIf(MoveTXT, ImportProcesedPathButtonEdit.Text, String.Empty), String)

            Dim GeneralConfigBAL As New Core.BusinessLayer.CLS_GeneralConfigBAL

            SetProgramMessage("Obteniendo información de la configuración general...")
            ' The configuration is read again on each scan and handed to ImportDocument for every
            ' file.
            Dim GeneralConfigInfo As CLS_GeneralConfigInfo = GeneralConfigBAL.GetGeneralConfig
            'mostramos la barra de progreso
            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption("Obteniendo informacion del  comprobante")
            System.Windows.Forms.Application.DoEvents()
            Dim c As Integer = 1
            SetProgramMessage("Inicia el ciclo entre los documentos...")

            For Each FI As FileInfo In Files
                ' Date filter on each file's creation time, including time of day. The first
                ' branch handles both bounds set, and the next two handle only a start or only an
                ' end. An empty edit means no bound on that side.
                If FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" AndAlso FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" AndAlso (FI.CreationTime < FiniTextEdit.DateTime Or FI.CreationTime > FfinTextEdit.DateTime) Then
                    Continue For
                ElseIf FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" AndAlso FI.CreationTime < FiniTextEdit.DateTime Then
                    Continue For
                ElseIf FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" AndAlso FI.CreationTime > FfinTextEdit.DateTime Then
                    Continue For
                End If

                ' c counts only the files that pass the filter, while Files.Count includes the
                ' skipped ones. So the last message can show, say, "3 de 10" when seven files were
                ' filtered out.
                SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Arhivos", c, Files.Count))
                Dim BitacoraInfo As Core.EntityObjects.CLS_BitacoraInfo = Nothing
                ' The grid row count before this file, used below to skip the rows that earlier
                ' files added.
                Dim StartIndex As Integer = TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count
                Dim dt As DataTable = ImportDocument(GeneralConfigInfo, FI.FullName, ProcessedPath, ErrorPath, BitacoraInfo)

                Dim i As Integer = 0
                ' dt is the grid's whole table, so the rows added for earlier files in the same
                ' scan are skipped and only FI's rows go through ImportComprobante.
                For Each _drow As DataRow In dt.Rows.Cast(Of DataRow).Skip(StartIndex).ToList

                    ' This counter starts at 0, and its total is the whole table's row count, not
                    ' this file's.
                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Comprobantes", i, dt.Rows.Count))
                    ' The file counter c, not the row number, is passed as Counter. Every row of
                    ' one file is therefore focused at the same grid handle.
                    ImportComprobante(_drow, c, BitacoraInfo, ProcessedPath, ErrorPath)
                    i += 1
                Next

                ' Focuses row c - 1, which matches this file's row only when each earlier file
                ' produced exactly one row.
                ValidateFiles1GridView.FocusedRowHandle = c - 1
                c += 1
                System.Windows.Forms.Application.DoEvents()


            Next FI


        Catch ex As Exception
            ' Folds the message and stack trace into a new exception. The calling handler shows
            ' it, and the Finally still clears the status and closes the wait form.
            Throw New Exception(String.Format("{0}: {1}{2}", ex.Message, vbNewLine, ex.StackTrace))
        Finally
            SetProgramMessage("")
            If SplashScreenManager2.IsSplashFormVisible Then
                SplashScreenManager2.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds which company databases the row's issuer and receiver RFCs map to, and runs Import
    ''' once against each match. With no match, Import runs once against the current connection. If
    ''' both RFCs map to entries, Import runs twice: the first run saves the record, and the second
    ''' finds the UUID already present in that database only when both point to the same one.
    ''' </summary>
    Private Sub ImportComprobante(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As Core.EntityObjects.CLS_BitacoraInfo, ByVal ProcessedPath As String, ByVal ErrorPath As String)
        ' The global connection string is kept here and restored in the Finally, so the next row
        ' and the rest of the program go back to the original database even if Import throws.
        Dim SystemConnectionString As String = CONFIG.SystemConnectionString
        ' A new log object for each row, shared by every Import call for that row.
        BitacoraInfo = New Core.EntityObjects.CLS_BitacoraInfo
        Dim ComConBAL As New Core.BusinessLayer.CLS_ComConBAL
        Dim ComConInfoList As New List(Of CLS_CompConInfo)
        Dim strBdEmisor As String = ""
        Dim strBdReceptor As String = ""
        Try

            ComConInfoList = ComConBAL.GetEntityObjects
            For Each clsComConInfo As CLS_CompConInfo In ComConInfoList
                ' If several entries share an RFC, the last one in the list wins.
                If clsComConInfo.RFC = Row("RFCEmisor") Then
                    strBdEmisor = clsComConInfo.Conn
                End If
                If clsComConInfo.RFC = Row("RFCReceptor") Then
                    strBdReceptor = clsComConInfo.Conn
                End If
            Next
        Catch ex As Exception
            Throw
        End Try

        'si emisor y receptor no estan en cfd_company_connections
        If strBdEmisor = "" AndAlso strBdReceptor = "" Then
            Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
        End If

        Try
            If strBdEmisor <> "" Then
                CONFIG.SystemConnectionString = strBdEmisor
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            If strBdReceptor <> "" Then
                CONFIG.SystemConnectionString = strBdReceptor
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
        Finally
            CONFIG.SystemConnectionString = SystemConnectionString
        End Try

    End Sub

    ''' <summary>
    ''' Saves one grid row as a master record plus a comprobante, or rejects it. The result is
    ''' written back to the row's ResultMessage and IsValid. The log entry is saved in the Finally
    ''' whatever the outcome. The ProcessedPath and ErrorPath arguments are replaced by the current
    ''' text of the two path edits.
    ''' </summary>
    Private Sub Import(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As Core.EntityObjects.CLS_BitacoraInfo, ByVal ProcessedPath As String, ByVal ErrorPath As String)
        Dim gMaestraBAL As New Core.BusinessLayer.CLS_gMaestraBAL
        Dim gComprobanteInfo As CLS_gComprobanteInfo = Nothing
        Dim gComprobanteBAL As New Core.BusinessLayer.CLS_gComprobanteBAL

        Dim _bitacoraBAL As New Core.BusinessLayer.CLS_BitacoraBAL
        Dim gTrasladosBAL As New Core.BusinessLayer.CLS_gTrasladosBAL
        Dim gRetencionesBAL As New Core.BusinessLayer.CLS_gRetencionesBAL
        Dim _ioXMLBAL As New Core.BusinessLayer.CLS_IoXMLBAL

        ErrorPath = ImportErrorPathButtonEdit.Text
        ProcessedPath = ImportProcesedPathButtonEdit.Text

        Dim IdgMaestra As Integer = 0
        Try

            System.Windows.Forms.Application.DoEvents()
            ' Looks up the master record by UUID in whichever database CONFIG points to now. A
            ' DBNull UUID makes CStr throw, and the Catch marks the row as failed.
            Dim gMaestraInfo As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(CStr(Row.Item("UUID")))
            ' A new UUID only builds the master object in memory. An existing one supplies its ID
            ' and its saved comprobante, if it has one.
            If gMaestraInfo Is Nothing Then
                gMaestraInfo = CreategMaestraObject(Row)
            Else
                IdgMaestra = gMaestraInfo.ID
                gComprobanteInfo = gComprobanteBAL.GetEntityObject(IdgMaestra)
            End If

            ' gComprobanteInfo is Nothing both for a new master and for a master saved without a
            ' comprobante. Both cases go through the company check.
            If gComprobanteInfo Is Nothing Then

                ' The record is accepted only when this company issued or received it.
                If CompanyInfo.Rfc = Row("RFCEmisor") OrElse CompanyInfo.Rfc = Row("RFCReceptor") Then
                    gComprobanteInfo = New CLS_gComprobanteInfo


                    ' Address, seal and certificate fields are not in the grid row, so they are
                    ' saved empty, with Descuento set to 0.
                    gComprobanteInfo.CondicionesDePago = ""
                    gComprobanteInfo.Descuento = 0
                    gComprobanteInfo.EmisorCalle = ""
                    gComprobanteInfo.EmisorCodigoPostal = ""
                    gComprobanteInfo.EmisorColonia = ""
                    gComprobanteInfo.EmisorEstado = ""
                    gComprobanteInfo.EmisorMunicipio = ""
                    gComprobanteInfo.EmisorNoExterior = ""
                    gComprobanteInfo.EmisorPais = ""
                    gComprobanteInfo.EmisorRazonSocial = CStr(Row("RazonSocialEmisor"))
                    gComprobanteInfo.EmisorRFC = CStr(Row("RFCEmisor"))
                    gComprobanteInfo.InvoiceDate = CDate(Row("FechaFacturacion"))
                    gComprobanteInfo.FechaTimbrado = CDate(Row("FechaTimbrado"))
                    gComprobanteInfo.Folio = CStr(Row("Folio"))
                    gComprobanteInfo.FormaDePago = CStr(Row("FormaDePago"))
                    ' The master record is saved only here, after the company check passes, so
                    ' rejected rows leave no master. An existing master (IdgMaestra > 0) is reused
                    ' instead of being saved again.
                    gComprobanteInfo.IdgMaestra = CInt(If(IdgMaestra > 0, IdgMaestra, gMaestraBAL.Save(gMaestraInfo, CStr(Row("FullFileName")), Nothing)))
                    gComprobanteInfo.NoCertificadoSAT = ""
                    gComprobanteInfo.ReceptorCalle = ""
                    gComprobanteInfo.ReceptorCodigoPostal = ""
                    gComprobanteInfo.ReceptorColonia = ""
                    gComprobanteInfo.ReceptorEstado = ""
                    gComprobanteInfo.ReceptorMunicipio = ""
                    gComprobanteInfo.ReceptorNoExterior = ""
                    gComprobanteInfo.ReceptorPais = ""


                    gComprobanteInfo.ReceptorRazonSocial = CStr(Row("RazonSocialReceptor"))
                    gComprobanteInfo.ReceptorRFC = CStr(Row("RFCReceptor"))

                    gComprobanteInfo.SelloCFD = ""
                    gComprobanteInfo.SelloSAT = ""
                    gComprobanteInfo.Serie = CStr(Row("Serie"))
                    gComprobanteInfo.Subtotal = CDbl(Row("Subtotal"))
                    gComprobanteInfo.Total = CDbl(Row("Total"))
                    gComprobanteInfo.UUID = Row("UUID").ToString.ToUpper
                    'save
                    gComprobanteBAL.SaveLayout(gComprobanteInfo)

                    ' A success leaves IsValid as cargaSourceTable set it, so the row keeps its
                    ' normal look.
                    Row("ResultMessage") = "Importado ok"

                    BitacoraInfo.IdgMaestra = gComprobanteInfo.IdgMaestra
                    BitacoraInfo.Message = CStr(Row("ResultMessage"))

                Else
                    ' A rejected record is marked "2" and its text file is moved from the
                    ' processed folder to the error folder. IdgMaestra is still 0 here when the
                    ' master was new.
                    Row("ResultMessage") = "El comprobante no fue emitido por ni para esta empresa"
                    Row("IsValid") = 2
                    BitacoraInfo.IdgMaestra = IdgMaestra
                    BitacoraInfo.Message = CStr(Row("ResultMessage"))
                    MoverArchivoExcepcion(ProcessedPath, ErrorPath, CStr(Row("FileName")))
                End If
            Else
                ' The record already exists. Its status is updated only when the stored master is
                ' not cancelled and the row's text value (such as "True") converts to True. Either
                ' way the row is marked "2" and its file is moved.
                If Not gMaestraInfo.Cancelado And Row("Cancelado") Then
                    gMaestraBAL.UpdateStatus(IdgMaestra, CBool(Row("Cancelado")))
                    Row("ResultMessage") = String.Format("Se actualizo el proceso {0}-{1}", Row("Serie"), Row("Folio"))
                Else
                    Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row("Serie"), Row("Folio"))
                End If
                Row("IsValid") = 2
                BitacoraInfo.IdgMaestra = IdgMaestra
                BitacoraInfo.Message = CStr(Row("ResultMessage"))
                MoverArchivoExcepcion(ProcessedPath, ErrorPath, CStr(Row("FileName")))
            End If


        Catch ex As Exception
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = CStr(Row("ResultMessage"))
        Finally
            System.Windows.Forms.Application.DoEvents()
            ' Focus follows Counter - 2. For example, Counter 5 focuses grid handle 3.
            ValidateFiles1GridView.FocusedRowHandle = Counter - 2
            _bitacoraBAL.Save(BitacoraInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Turns one parsed master record into a grid row, with year and month taken from the stamping
    ''' or invoice date as the configuration's TipoFecha says. The configuration is read through the
    ''' data layer for every row. If it is Nothing, Anio stays 0 and Mes stays "".
    ''' </summary>
    Private Function cargaSourceTable(ByVal gMaestra As CLS_gMaestraInfo, ByVal DT As DataTable, ByVal FilePath As String) As DataRow

        Dim _drow As DataRow = DT.NewRow

        Dim FileInfo As New System.IO.FileInfo(FilePath)
        Dim FileName As String = FileInfo.Name


        Dim Anio As Integer
        Dim Mes As String = ""
        Dim gConf As CLS_GeneralConfigInfo = (New Core.DataLayer.CLS_GeneralConfigDAL).GetEntityObjects
        If gConf IsNot Nothing Then
            If gConf.TipoFecha = "Fecha de Timbrado" Then
                Anio = Year(gMaestra.FechaTimbrado)
                Mes = MesEsp(Month(gMaestra.FechaTimbrado))
            Else
                Anio = Year(gMaestra.FechaFacturacion)
                Mes = MesEsp(Month(gMaestra.FechaFacturacion))
            End If
        End If

        With gMaestra
            _drow("FechaFacturacion") = .FechaFacturacion
            _drow("FechaTimbrado") = .FechaTimbrado
            ' Stores "1" or "0". Only Import writes "2", which RowStyle highlights.
            _drow("IsValid") = IIf(.IsValid, "1", "0")
            _drow("Origen") = .Origen
            _drow("uuid") = .uuid.ToUpper
            _drow("Serie") = .Serie
            _drow("RFCEmisor") = .RFCEmisor
            _drow("RFCReceptor") = .RFCReceptor
            _drow("RazonSocialEmisor") = .RazonSocialEmisor
            _drow("RazonSocialReceptor") = .RazonSocialReceptor
            _drow("Subtotal") = .Subtotal
            _drow("FullFileName") = FilePath
            _drow("Iva") = .Iva
            _drow("Total") = .Total
            _drow("XML") = ""
            _drow("Folio") = .Folio
            _drow("TipoComprobante") = .TipoComprobante.ToLower
            _drow("ResultMessage") = ""
            _drow("FileName") = FileName
            _drow("IdBitacora") = ""
            _drow("Anio") = Anio
            _drow("Mes") = Mes
            _drow("Moneda") = .Moneda
            _drow("TipoCambio") = .TipoDeCambio
            ' A column's DefaultValue is DBNull until the branch handler sets it, so rows added
            ' before any branch is chosen get "".
            _drow("Sucursal") = If(DT.Columns("Sucursal").DefaultValue Is DBNull.Value, "", DT.Columns("Sucursal").DefaultValue)
            _drow("Version") = .Version
            _drow("FormaDePago") = .FormaDePago
            _drow("MetodoDePago") = .MetodoDePago
            _drow("TipoNomina") = .TipoNomina
            _drow("ClaveNomina") = .ClaveNomina
            _drow("PeriocidadPago") = .PeriodicidadPago
            _drow("Cancelado") = .Cancelado

        End With
        Return _drow
    End Function

    ''' <summary>
    ''' Rebuilds a master record from a grid row for saving. It normalizes Origen and
    ''' TipoComprobante and assigns the matching "sin clasificar" grouping. It returns Nothing for a
    ''' Nothing row.
    ''' </summary>
    Public Shared Function CreategMaestraObject(ByVal Row As DataRow) As CLS_gMaestraInfo

        Try
            If Row Is Nothing Then
                Return Nothing
            End If

            Dim gMaestraInfo As New CLS_gMaestraInfo
            Dim AgrupacionesBAL As New Core.BusinessLayer.CLS_AgrupacionesBAL
            With gMaestraInfo

                .FechaTimbrado = CDate(Row("FechaTimbrado"))
                .Folio = If(Row("Folio") IsNot DBNull.Value, Row("Folio").ToString.Trim, "")
                .FechaFacturacion = CDate(Row("FechaFacturacion"))
                .Iva = CDbl(Row("Iva"))
                Dim AgrupacionInfo As CLS_AgrupacionesInfo
                ' Accepts singular or plural spellings in any case. An Origen that matches none of
                ' them leaves .Origen unset.
                Select Case Row("Origen").ToString.ToLower
                    Case "cliente", "clientes"
                        .Origen = "Clientes"
                    Case "proveedor", "proveedores"
                        .Origen = "Proveedores"
                    Case "pagos"
                        .Origen = "Pagos"
                    Case "recibos de nomina", "recibonomina"
                        .Origen = "Recibos de Nómina"
                End Select
                .RazonSocialEmisor = Row("RazonSocialEmisor").ToString.Trim
                .RazonSocialReceptor = Row("RazonSocialReceptor").ToString.Trim
                .RFCEmisor = Row("RFCEmisor").ToString.Trim
                .RFCReceptor = Row("RFCReceptor").ToString.Trim
                .Serie = If(Row("Serie") IsNot DBNull.Value, Row("Serie").ToString, "")
                .Subtotal = CDbl(Row("Subtotal"))
                .Total = CDbl(Row("Total"))
                .uuid = Row("uuid").ToString.ToUpper
                .XML = Row("XML").ToString
                .VersionCFDI = Row("Version").ToString
                .ClaveNomina = Row("ClaveNomina")
                .TipoNomina = Row("TipoNomina")

                ' Single letters map to full names. Any other value is kept as lowercase text, so
                ' a row that already holds "ingreso" stays "ingreso".
                If Trim(CStr(Row("TipoComprobante"))) = "I" Then
                    .TipoComprobante = "ingreso"
                ElseIf Trim(CStr(Row("TipoComprobante"))) = "E" Then
                    .TipoComprobante = "egreso"
                ElseIf Trim(CStr(Row("TipoComprobante"))) = "T" Then
                    .TipoComprobante = "traslado"
                ElseIf Trim(CStr(Row("TipoComprobante"))) = "N" Then
                    .TipoComprobante = "nomina"
                ElseIf Trim(CStr(Row("TipoComprobante"))) = "P" Then
                    .TipoComprobante = "pago"
                Else
                    .TipoComprobante = Row("TipoComprobante").ToString.ToLower
                End If


                .Año = CInt(Row("Anio"))
                .Mes = Row("Mes")
                .Moneda = Row("Moneda").ToString.Trim
                ' The exchange rate is copied only when the grid value is numeric. Otherwise the
                ' object keeps its default.
                If IsNumeric(Row("TipoCambio")) Then
                    .TipoDeCambio = IIf(IsDBNull(Row("TipoCambio")), 0, Row("TipoCambio"))
                End If
                .Informacion = "No se ha validado este documento."
                ' Grouping lookup with fallbacks: first by Origen and type, then, for type "N", by
                ' "egreso", and then by "ingreso". If none is found, AgrupacionId is left unset.
                AgrupacionInfo = AgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, .TipoComprobante)
                If Trim(CStr(Row("TipoComprobante"))) = "N" Then
                    If AgrupacionInfo Is Nothing Then
                        AgrupacionInfo = AgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, "egreso")
                    End If
                End If

                If AgrupacionInfo Is Nothing Then
                    AgrupacionInfo = AgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, "ingreso")
                End If

                If AgrupacionInfo IsNot Nothing Then
                    .AgrupacionId = AgrupacionInfo.Id
                End If

                .FormaDePago = CStr(Row("FormaDePago"))
                .MetodoDePago = CStr(Row("MetodoDePago"))

                .Cancelado = CBool(Row("Cancelado"))
            End With


            Return gMaestraInfo

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Maps month numbers 1 to 12 to Spanish month names. Any other number gives "".
    ''' </summary>
    Public Function MesEsp(ByVal Op As Integer) As String

        Dim Descripcion As String = ""

        Select Case Op
            Case 1
                Descripcion = "Enero"
            Case 2
                Descripcion = "Febrero"
            Case 3
                Descripcion = "Marzo"
            Case 4
                Descripcion = "Abril"
            Case 5
                Descripcion = "Mayo"
            Case 6
                Descripcion = "Junio"
            Case 7
                Descripcion = "Julio"
            Case 8
                Descripcion = "Agosto"
            Case 9
                Descripcion = "Septiembre"
            Case 10
                Descripcion = "Octubre"
            Case 11
                Descripcion = "Noviembre"
            Case 12
                Descripcion = "Diciembre"
        End Select

        Return Descripcion

    End Function

    ''' <summary>
    ''' Moves FileName from the processed folder's current-month subfolder to the same subfolder of
    ''' the error folder. The subfolder is "_" followed by the four-digit year and two-digit month.
    ''' Only the error subfolder is created. If the file is not in the processed subfolder, nothing
    ''' is moved.
    ''' </summary>
    Public Sub MoverArchivoExcepcion(ByVal ProcessedPath As String, ByVal ErrorPath As String, ByVal FileName As String)
        ProcessedPath = ProcessedPath & String.Format("\{0}", Format(Now(), "_yyyyMM"))
        ErrorPath = ErrorPath & String.Format("\{0}", Format(Now(), "_yyyyMM"))
        If Not Directory.Exists(ErrorPath) Then
            Directory.CreateDirectory(ErrorPath)
        End If
        Dim _ProcessedFilePath As String = System.IO.Path.Combine(ProcessedPath, FileName)
        Dim _ErrorFilePath As String = System.IO.Path.Combine(ErrorPath, FileName)
        ' File.Move fails when the target exists, so an earlier copy in the error folder is
        ' deleted first, but only when there is a file to move in its place.
        If File.Exists(_ErrorFilePath) AndAlso File.Exists(_ProcessedFilePath) Then
            File.Delete(_ErrorFilePath)
        End If
        If File.Exists(_ProcessedFilePath) Then
            File.Move(_ProcessedFilePath, _ErrorFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Same folder picker as the shared path-edit handler, for the received-invoices edit. A
    ''' cancelled dialog or an empty selection leaves the text as it was.
    ''' </summary>
    Private Sub ImportXMLRecibidasEdit_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibidasEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same folder picker for the third XML folder edit. Its text is the third folder that the
    ''' search handler scans.
    ''' </summary>
    Private Sub ImportXMLRecibosEdit_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibosEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
