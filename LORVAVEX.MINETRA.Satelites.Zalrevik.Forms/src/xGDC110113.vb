' Imports text files of invoice records (comprobantes) into a grid, then saves each record to the
' database. A toolbar button, a folder search or a branch choice sends file paths through
' ImportDocument, which parses each file and turns every parsed record into a grid row with
' cargaSourceTable. ImportComprobante then picks one or more connection strings by matching the
' row's RFCs and calls Import. Import writes the master, comprobante and IVA transfer records, or
' marks the row IsValid = 2 and moves its file to the error folder. The grid table (m_DataSource)
' is shared by every step, and the bEnableEvents flag keeps a handler from starting while another
' one runs.
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation

Public Class xGDC110113
#Region "Declarations"
    ''' <summary>
    ''' The DataTable bound to ValidatedFilesGridControl. cargaSourceTable builds rows against this
    ''' table, while ImportDocument adds them to the grid's DataSource. Every place that replaces
    ''' one also replaces the other, so both must stay the same object.
    ''' </summary>
    Private m_DataSource As DataTable = Nothing

    'Definimos las clases de configuración general, si esta debe estar activa
    Private generalConfigBAL As CLS_GeneralConfigBAL
    ''' <summary>
    ''' Filled by LoadImportOptions and passed to ImportDocument by the single-file import. It stays
    ''' Nothing until the form has loaded.
    ''' </summary>
    Private generalConfigInfo As CLS_GeneralConfigInfo


    ''' <summary>
    ''' Load replaces the company object with the one stored in the database. Import compares its
    ''' Rfc with each row's issuer and receiver RFCs to decide whether a comprobante belongs to this
    ''' company.
    ''' </summary>
    Private CompanyBAL As eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL = New eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
    Private CompanyInfo As eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = New eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

    Private m_ConnectionString As String

#End Region
#Region "Properties"

    ''' <summary>
    ''' Branch number passed in by the caller. LoadImportOptions converts it with CDec and selects
    ''' it in the branch lookup, so it must be numeric text.
    ''' </summary>
    Public Property SucursalParam As String

    ''' <summary>
    ''' The value is only stored here. The import path switches databases through
    ''' [GLOBAL].CONFIG.SystemConnectionString instead.
    ''' </summary>
    Public Property ConnectionString As String
        Get
            Return m_ConnectionString
        End Get
        Set(value As String)
            m_ConnectionString = value
        End Set
    End Property
#End Region
#Region "Form Events"

#End Region
#Region "Toolbar Buttons"

#End Region
#Region "Form Methods"
    ''' <summary>
    ''' Sets the culture first, so the CDate and CDbl conversions of the grid's string cells later
    ''' on use Mexican date and number formats.
    ''' </summary>
    Private Sub xGDC110013_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-MX")
        Try
            Me.CompanyInfo = Me.CompanyBAL.GetCompaniaInfo

            ' Import needs CompanyInfo.Rfc, so without a company record the form offers the setup
            ' form and then closes whatever the answer is.
            If Me.CompanyInfo Is Nothing Then
                If MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbCrLf), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Dim p_Book As eBook.EntityObjects.CLS_BookInfo = New eBook.EntityObjects.CLS_BookInfo
                    p_Book = (New eBOOK.BusinessLayer.CLS_Book).GetBook("eFact_CompanyInfo")
                    Using XF As New WinForms.eBook.CompanyInfoForm
                        XF.BookId = p_Book.Id
                        XF.ShowDialog()
                    End Using
                End If
                ' Close and Dispose are followed by Exit Sub, so none of the load steps below run
                ' on a form that is already closed.
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            ' An error while reading the company is only shown. Loading carries on with whatever
            ' CompanyInfo holds.
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        ' Both flags are cleared while loading, so control events raised by LoadImportOptions are
        ' ignored. The Finally block turns them back on even if loading fails.
        If bStart Then
            'Cargamos la configuración general
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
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
                    Cursor = Cursors.Default
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Imports one chosen .txt file. The grid is reset, the file is parsed into rows, and then each
    ''' row is sent to ImportComprobante while the wait form shows "n of total".
    ''' </summary>
    Private Sub ImportTXTBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportTXTBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")
            Try
                'Creo la fuete de datos del gridControl
                Dim FilePath As String = WinForms.Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Importacion de txt", "txt files (*.txt)|*.txt", ".txt")
                If Not String.IsNullOrWhiteSpace(FilePath) Then
                    Me.SplashScreenManager2.ShowWaitForm()
                    Me.SplashScreenManager2.SetWaitFormCaption("Obteniendo información")
                    Me.SplashScreenManager2.SetWaitFormDescription("Validando txt...")

                    ' A fresh table is built and bound before ImportDocument runs, because
                    ' ImportDocument appends to the grid's current DataSource and returns it.
                    Me.m_DataSource = CreateSourceTable()
                    Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource

                    'Obtengo los directorios de almacenamiento de procesados o de errores
                    Dim ErrorPath As String = Me.ImportErrorPathButtonEdit.Text
                    ' The folders are read from the editors rather than from the configuration, so
                    ' any folder the user picked applies to this run.
                    Dim ProcessedPath As String = Me.ImportProcesedPathButtonEdit.Text

                    ' ImportComprobante makes its own log object, so this Nothing is never used to
                    ' save a log.
                    Dim p_BitacoraInfo As CLS_BitacoraInfo = Nothing
                    ' A 1-based counter that gives the "n de m" progress text and the Counter
                    ' argument passed to Import.
                    Dim count As Integer = 1
                    Dim p_DataTable As DataTable = ImportDocument(Me.generalConfigInfo, FilePath, ProcessedPath, ErrorPath, p_BitacoraInfo)
                    ' The table was recreated just above, so every row here comes from this one
                    ' file.
                    For Each row As DataRow In p_DataTable.Rows
                        Me.SplashScreenManager2.SetWaitFormCaption("Importando comprobantes")
                        Me.SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", count, p_DataTable.Rows.Count))
                        ImportComprobante(row, count, p_BitacoraInfo, ProcessedPath, ErrorPath)
                        count += 1
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                SetProgramMessage("")

                If Me.SplashScreenManager2.IsSplashFormVisible Then
                    Me.SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid and, if a folder is chosen, imports every .txt file under it. MoveTXT = True
    ''' passes the processed and error folders down to the import.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                Me.m_DataSource = CreateSourceTable()
                Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource

                Dim Directory As String = WinForms.Common.Classes.CLS_Directory.SelectPath

                If Not String.IsNullOrEmpty(Directory) Then
                    GetDirectoryFiles(Directory, True)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                If Me.SplashScreenManager2.IsSplashFormVisible Then
                    Me.SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    Private Sub StartBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            SetProgramMessage("Iniciando importacion al sistema.")
            Try
                ' The run goes ahead only when the grid's table already holds rows. If the
                ' DataSource is not a DataTable, the TryCast gives Nothing and the Catch shows the
                ' error.
                If TryCast(Me.ValidatedFilesGridControl.DataSource, DataTable).Rows.Count > 0 Then

                    'Obtengo los directorios de almacenamiento de procesados o de errores
                    Dim ErrorPath As String = Me.ImportErrorPathButtonEdit.Text
                    Dim ProcessedPath As String = Me.ImportProcesedPathButtonEdit.Text

                    Dim BitacoraInfo As New CLS_BitacoraInfo

                    Me.SplashScreenManager2.ShowWaitForm()
                    Me.SplashScreenManager2.SetWaitFormCaption("Importando al sistema.")

                    For Each Row As DataRow In TryCast(Me.ValidatedFilesGridControl.DataSource, DataTable).Rows
                    Next

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                SetProgramMessage("")
                If Me.SplashScreenManager2.IsSplashFormVisible Then
                    Me.SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Scans up to three configured folders. A later folder is skipped when its text equals an
    ''' earlier one, so the same folder is not imported twice. For example, if the received path
    ''' equals the main path, only two scans run. The grid is not cleared first, so rows from each
    ''' scan build up.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text) Then
            If Directory.Exists(ImportXmlPathButtonEdit.Text) Then
                GetDirectoryFiles(ImportXmlPathButtonEdit.Text, True)
            End If
        End If
        If Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text) Then
            If ImportXMLRecibidasEdit.Text <> ImportXmlPathButtonEdit.Text Then
                If Directory.Exists(ImportXMLRecibidasEdit.Text()) Then
                    GetDirectoryFiles(ImportXMLRecibidasEdit.Text, True)
                End If
            End If
        End If
        If Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text) Then
            If ImportXMLRecibosEdit.Text <> ImportXmlPathButtonEdit.Text Then
                If ImportXMLRecibosEdit.Text <> ImportXMLRecibidasEdit.Text Then
                    If Directory.Exists(ImportXMLRecibosEdit.Text()) Then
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
        ' Exports the grid as it is shown, including result messages and row states.
        WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub

#End Region
#Region "Grid Events"
    ''' <summary>
    ''' Paints a row salmon when its IsValid cell is "2", the value Import writes on rejection or
    ''' error. cargaSourceTable writes only "1" or "0". A negative RowHandle belongs to a special
    ''' grid row that has no data, so those rows are skipped.
    ''' </summary>
    Private Sub RowStryle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        Try
            If e.RowHandle >= 0 Then
                If Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then
                    ' Every column in the source table is a string, so the integer 2 set by Import
                    ' is stored as "2". That is why the check compares text.
                    Dim value As String = CStr(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid")))
                    If Not String.IsNullOrEmpty(value) Then
                        If value = "2" Then
                            e.Appearance.BackColor = Color.Salmon
                            e.Appearance.BackColor2 = Color.SeaShell
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

#Region "Controls Events"
    ''' <summary>
    ''' One handler serves three editors, and the sender decides which one receives the path. A
    ''' cancelled dialog leaves the editor's text as it was.
    ''' </summary>
    Private Sub ImportXmlPathButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportProcesedPathButtonEdit.ButtonClick, ImportXmlPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a branch loads that branch's import folder from its lookup row, clears the grid,
    ''' stamps the branch number on new rows, and imports the folder.
    ''' </summary>
    Private Sub SucursalLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles SucursalLookUpEdit.EditValueChanged
        If bEnableEvents Then
            bEnableEvents = False
            Try
                SetProgramMessage("Cargamos la configuración de la sucursal a importar...")

                ' IsNumeric is checked first so that CInt cannot throw on an empty or text value.
                If SucursalLookUpEdit.EditValue IsNot Nothing AndAlso IsNumeric(SucursalLookUpEdit.EditValue) Then
                    Dim NUM_DOC As Integer = CInt(SucursalLookUpEdit.EditValue)

                    Dim p_DataTable As DataTable = CType(SucursalLookUpEdit.Properties.DataSource, DataTable)
                    If p_DataTable IsNot Nothing AndAlso p_DataTable.Rows.Count > 0 Then

                        ' Exit Sub inside the Try still runs the Finally block, so bEnableEvents
                        ' is turned back on.
                        If Not p_DataTable.Columns.Contains("ImportFilePath") Then
                            MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePath] del book [aud_sucursal]")
                            Exit Sub
                        End If

                        ' The filter looks like "NUM_DOC = 5". Only the first matching branch row
                        ' is used.
                        Dim p_Rows() As DataRow = p_DataTable.Select(String.Format("NUM_DOC = {0}", NUM_DOC), "", DataViewRowState.CurrentRows)

                        If p_Rows IsNot Nothing AndAlso p_Rows.Length > 0 Then
                            ImportXmlPathButtonEdit.EditValue = p_Rows(0).Item("ImportFilePath").ToString


                            Dim dt As DataTable = CType(ValidatedFilesGridControl.DataSource, DataTable)
                            ' Clear removes rows but keeps the columns. cargaSourceTable reads the
                            ' Sucursal default from m_DataSource, which is this same table, so
                            ' every row added by the scan below carries the branch number.
                            dt.Clear()
                            'Obtenemos los documentos del directorio
                            dt.Columns.Item("Sucursal").DefaultValue = NUM_DOC
                            GetDirectoryFiles(CStr(ImportXmlPathButtonEdit.EditValue), True)

                        End If

                    End If
                Else
                    MessageBox.Show("Debe seleccionar una sucursal válida del combo.")
                End If
            Catch ex As Exception

                MessageBox.Show(ex.Message)


            Finally
                SetProgramMessage("")
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds the 34-column grid schema. Each column is created without a type, so every cell holds
    ''' a string and later code converts values back with CDate, CDbl and CInt. Column lookup by
    ''' name ignores case, which is why "UUID" and "TasaIVA" elsewhere still reach "uuid" and
    ''' "TasaIva".
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Dim source As New DataTable()
        Dim ColumnsName As String() = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie", "RFCEmisor", "RFCReceptor", "RazonSocialEmisor", "RazonSocialReceptor", "Subtotal", "FullFileName", "TasaIva", "Iva", "Descuento", "Total", "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName", "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio", "Sucursal", "Version", "FormaDePago", "MetodoDePago", "TipoNomina", "ClaveNomina", "PeriocidadPago", "Cancelado"}
        For Each name As String In ColumnsName
            Dim col As New DataColumn(name)
            source.Columns.Add(col)
        Next
        Return source
    End Function

    ''' <summary>
    ''' Parses one text file with CLS_ImportTxtFileBAL and appends one row per parsed record to the
    ''' grid's table. It returns that whole table, including rows from earlier files, so
    ''' GetDirectoryFiles skips the rows that were already there. DoEvents after each row keeps the
    ''' UI repainting during long files.
    ''' </summary>
    Public Function ImportDocument(GeneralConfigInfo As CLS_GeneralConfigInfo, FilePath As String, ProcessedPath As String, ErrorPath As String, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataTable
        'Leemos el archivo de texto y obtenemos los datos a insertar
        Dim BAL As New CLS_ImportTxtFileBAL
        Dim p_gMaestraInfoCollection As New List(Of CLS_gMaestraInfo)

        p_gMaestraInfoCollection = BAL.ImportTxtFile2(FilePath, ProcessedPath, ErrorPath)

        For Each obj As CLS_gMaestraInfo In p_gMaestraInfoCollection
            Dim row As DataRow = cargaSourceTable(obj, Me.m_DataSource, FilePath)
            TryCast(Me.ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(row)
            Application.DoEvents()
        Next
        'Obtengo el documento prevalidado
        Return TryCast(Me.ValidatedFilesGridControl.DataSource, DataTable)
    End Function

    ''' <summary>
    ''' Loads the general configuration, binds an empty grid and creates the error and processed
    ''' folders if they are missing. It then chooses the mode: with a non-empty branch book, folders
    ''' come per branch from the lookup; otherwise the lookup is hidden and the three folder editors
    ''' are filled from the configuration.
    ''' </summary>
    Private Sub LoadImportOptions()
        Me.generalConfigBAL = New CLS_GeneralConfigBAL
        Me.generalConfigInfo = Me.generalConfigBAL.GetGeneralConfig()

        Me.m_DataSource = CreateSourceTable()
        Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource

        ' If a configured folder path is empty, Directory.CreateDirectory throws, and the Catch in
        ' Load reports it.
        If Me.generalConfigInfo IsNot Nothing Then
            With Me.generalConfigInfo
                'Validamos que exista el directorio de errores'
                If Directory.Exists(.ImportErrorPath) = False Then
                    Directory.CreateDirectory(.ImportErrorPath)
                End If
                If Directory.Exists(.ImportProcesedPath) = False Then
                    Directory.CreateDirectory(.ImportProcesedPath)
                End If

                Me.ImportErrorPathButtonEdit.Text = .ImportErrorPath
                Me.ImportProcesedPathButtonEdit.Text = .ImportProcesedPath

            End With
        End If

        Dim p_Book As New eBOOK.BusinessLayer.CLS_Book
        Dim p_sucursalBookDataset As eBook.BusinessLayer.CLS_BookDataset = Nothing
        If p_Book.ChkifBookExists("aud_sucursales") Then
            p_sucursalBookDataset = New eBook.BusinessLayer.CLS_BookDataset("aud_sucursales", "")
        End If

        ' Branch mode needs the book and at least one branch row. An empty book falls through to
        ' the folder-editor mode below.
        If p_sucursalBookDataset IsNot Nothing AndAlso p_sucursalBookDataset.HeaderTable.Rows.Count > 0 Then
            Me.SucursalLookUpEdit.Properties.DataSource = p_sucursalBookDataset.HeaderTable
            Me.SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            Me.SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"

            ' A missing ImportFilePath column only triggers a warning here. The branch handler
            ' refuses to run without it.
            If Not p_sucursalBookDataset.HeaderTable.Columns.Contains("ImportFilePath") Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePath] en el book [Aud_Sucursales].")
            End If

            If SucursalParam IsNot Nothing Then
                ' Events are turned back on before the value is set, so
                ' SucursalLookUpEdit_EditValueChanged runs its folder scan for the branch that was
                ' passed in.
                bEnableEvents = True
                SucursalLookUpEdit.EditValue = CDec(SucursalParam)
                End
            End If

        Else

            ' Without branches, the branch item is hidden and the ribbon group with the folder
            ' search is shown.
            Me.SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            RibbonPageGroup2.Visible = True

            If Me.generalConfigInfo IsNot Nothing Then
                With Me.generalConfigInfo
                    Dim ImportXmlPath As String = ""
                    Dim ImportXMLRecibidas As String = ""
                    Dim ImportXMLRecibos As String = ""
                    Try
                        ' ImportXmlPath holds up to three folders separated by commas. A missing
                        ' entry throws IndexOutOfRangeException, which is swallowed and leaves "",
                        ' so the editor stays blank and the search skips it.
                        ImportXmlPath = Me.generalConfigInfo.ImportXmlPath.Split(","c)(0)
                        'Controlamos el posible cambio de drive para ambientes de desarrollo
                        If Not Directory.Exists(ImportXmlPath) Then
                            ' If the folder does not exist, its drive is swapped for the drive of
                            ' the current directory. For example, "D:\Cfdi\In" with the program
                            ' running from C:\App becomes "C:\Cfdi\In": GetPathRoot gives "D:\"
                            ' (length 3), Substring keeps "Cfdi\In", and the new root is added in
                            ' front. The new path is not checked again.
                            Dim Drive As String = ImportXmlPath.Substring(System.IO.Path.GetPathRoot(ImportXmlPath).Length)
                            ImportXmlPath = System.IO.Path.GetPathRoot(System.Environment.CurrentDirectory) & Drive
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        ' Second comma-separated entry, handled the same way as the first.
                        ImportXMLRecibidas = Me.generalConfigInfo.ImportXmlPath.Split(","c)(1)
                        'Controlamos el posible cambio de drive para ambientes de desarrollo
                        If Not Directory.Exists(ImportXMLRecibidas) Then
                            Dim Drive As String = ImportXMLRecibidas.Substring(System.IO.Path.GetPathRoot(ImportXMLRecibidas).Length)
                            ImportXMLRecibidas = System.IO.Path.GetPathRoot(System.Environment.CurrentDirectory) & Drive
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        ' Third comma-separated entry, handled the same way as the first.
                        ImportXMLRecibos = Me.generalConfigInfo.ImportXmlPath.Split(","c)(2)
                        'Controlamos el posible cambio de drive para ambientes de desarrollo
                        If Not Directory.Exists(ImportXMLRecibos) Then
                            Dim Drive As String = ImportXMLRecibos.Substring(System.IO.Path.GetPathRoot(ImportXMLRecibos).Length)
                            ImportXMLRecibos = System.IO.Path.GetPathRoot(System.Environment.CurrentDirectory) & Drive
                        End If
                    Catch ex As Exception

                    End Try

                    ' The editors are filled only after all three lookups, with "" for any entry
                    ' that failed.
                    Me.ImportXmlPathButtonEdit.Text = ImportXmlPath
                    Me.ImportXMLRecibidasEdit.Text = ImportXMLRecibidas
                    Me.ImportXMLRecibosEdit.Text = ImportXMLRecibos
                End With

            End If

        End If
    End Sub


    ''' <summary>
    ''' Imports every .txt file in the folder and all its subfolders whose creation time passes the
    ''' date filters. For each file, the grid's row count is recorded before ImportDocument, so only
    ''' that file's new rows go to ImportComprobante. Errors are rethrown with the stack trace
    ''' folded into the message.
    ''' </summary>
    Private Sub GetDirectoryFiles(Directory As String, MoveTXT As Boolean)
        Try

            SetProgramMessage("Obteniendo información del directorio...")
            'Obtengo los documentos del directorio
            Dim dirInfo As New DirectoryInfo(Directory)
            Dim txtFileCollection As FileInfo() = dirInfo.GetFiles("*.txt", SearchOption.AllDirectories)


            'Obtengo los directorios de almacenamiento de procesados o de errores
            Dim ErrorPath As String = CType(IIf(MoveTXT, Me.ImportErrorPathButtonEdit.Text, String.Empty), String)
            ' With MoveTXT = False, both folders are passed on as empty strings. IIf evaluates
            ' both branches, which is harmless here because they are plain reads.
            Dim ProcessedPath As String = CType(IIf(MoveTXT, Me.ImportProcesedPathButtonEdit.Text, String.Empty), String)

            'Obtengo información de la configuracion general
            Dim p_CLS_GeneralConfigBAL As New CLS_GeneralConfigBAL
            SetProgramMessage("Obteniendo información de la configuración general...")
            ' This local copy hides the form's generalConfigInfo field and is reloaded on every
            ' call.
            Dim generalConfigInfo As CLS_GeneralConfigInfo = p_CLS_GeneralConfigBAL.GetGeneralConfig

            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption("Obteniendo informacion del  comprobante")
            Application.DoEvents()
            Dim count As Integer = 1
            SetProgramMessage("Inicia el ciclo entre los documentos...")
            For Each file As FileInfo In txtFileCollection
                ' A file is kept only when its creation time falls inside whichever bounds are
                ' filled in; the bounds themselves count as inside. With only a start date set,
                ' files created earlier are skipped; with only an end date, files created later
                ' are skipped. With neither set, every file is kept.
                If (Me.FiniTextEdit.EditValue IsNot Nothing AndAlso Me.FiniTextEdit.EditValue.ToString <> "") AndAlso (Me.FfinTextEdit.EditValue IsNot Nothing AndAlso Me.FfinTextEdit.EditValue.ToString <> "") AndAlso (file.CreationTime < Me.FiniTextEdit.DateTime Or file.CreationTime > Me.FfinTextEdit.DateTime) Then
                    Continue For
                End If
                If (Me.FiniTextEdit.EditValue IsNot Nothing AndAlso Me.FiniTextEdit.EditValue.ToString <> "") AndAlso file.CreationTime < Me.FiniTextEdit.DateTime Then
                    Continue For
                End If
                If (Me.FfinTextEdit.EditValue IsNot Nothing AndAlso Me.FfinTextEdit.EditValue.ToString <> "") AndAlso file.CreationTime > Me.FfinTextEdit.DateTime Then
                    Continue For
                End If

                ' count advances only for files that pass the filter, while the total counts every
                ' file found, so the progress can stop below the total.
                SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Arhivos", count, txtFileCollection.Count))

                Dim p_BitacoraInfo As CLS_BitacoraInfo = Nothing
                ' Example: the grid holds 5 rows and this file yields 3, so the returned table has
                ' 8 rows and Skip(5) picks the last 3. ToList takes a snapshot before any rows are
                ' changed.
                Dim p_StartIndex As Integer = TryCast(Me.ValidatedFilesGridControl.DataSource, DataTable).Rows.Count
                Dim p_DataTable As DataTable = ImportDocument(generalConfigInfo, file.FullName, ProcessedPath, ErrorPath, p_BitacoraInfo)
                Dim counter As Integer = 0
                For Each row As DataRow In p_DataTable.Rows.Cast(Of DataRow).Skip(p_StartIndex).ToList
                    ' counter starts at 0, and the total is the whole table's row count, not just
                    ' this file's rows.
                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Comprobantes", counter, p_DataTable.Rows.Count))

                    ' The file number count, not the row position, is passed as Counter.
                    ImportComprobante(row, count, p_BitacoraInfo, ProcessedPath, ErrorPath)
                    counter += 1
                Next
                Me.ValidateFiles1GridView.FocusedRowHandle = count - 1
                count = count + 1
                Application.DoEvents()
            Next

        Catch ex As Exception
            ' Wraps the error in a plain Exception whose message carries the original text and
            ' stack trace. Callers show that message, and the original exception type is lost.
            Throw New Exception(String.Format("{0}: {1}{2}", ex.Message, vbNewLine, ex.StackTrace))
        Finally
            SetProgramMessage("")

            ' The Finally block closes the wait form even when a file fails, so the caller's own
            ' check finds it already closed.
            If Me.SplashScreenManager2.IsSplashFormVisible Then
                Me.SplashScreenManager2.CloseWaitForm()
            End If
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Chooses the database or databases for one row. The global connection string is saved, and
    ''' the company-connection list is searched for the row's issuer and receiver RFCs. With no
    ''' match, Import runs once on the default connection. With a match, Import runs under that
    ''' connection: twice if both RFCs match, once for the issuer and once for the receiver. The
    ''' Finally block puts the original connection string back even if Import throws.
    ''' </summary>
    Private Sub ImportComprobante(Row As DataRow, Counter As Integer, BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String)
        Dim SysConnString As String = [GLOBAL].CONFIG.SystemConnectionString
        ' The parameter is passed ByVal, so this new log object replaces only the local reference.
        ' Both Import calls for this row share it.
        BitacoraInfo = New CLS_BitacoraInfo

        Dim CompConBAL As New CLS_ComConBAL
        Dim ComConList As New List(Of CLS_CompConInfo)

        Dim EmisorConn As String = ""
        Dim ReceptorConn As String = ""

        Try
            ComConList = CompConBAL.GetEntityObjects()
            For Each AComCon As CLS_CompConInfo In ComConList
                ' If several entries have the same RFC, the last one in the list wins, because
                ' each match overwrites the one before.
                If AComCon.RFC = Row("RFCEmisor") Then
                    EmisorConn = AComCon.Conn
                End If
                If AComCon.RFC = Row("RFCReceptor") Then
                    ReceptorConn = AComCon.Conn
                End If

            Next

        Catch ex As Exception
            Throw
        End Try
        ' The global string has not been changed yet on this path, so the call needs no Finally to
        ' restore it.
        If EmisorConn = "" AndAlso ReceptorConn = "" Then
            'La conexion es la default, verifico si RFCEmisor ó RFCReceptor le corresponde la conexion default
            Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
        End If

        Try
            If EmisorConn <> "" Then
                ' Import runs while the global SystemConnectionString points at the issuer's
                ' connection.
                [GLOBAL].CONFIG.SystemConnectionString = EmisorConn
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If

            If ReceptorConn <> "" Then
                [GLOBAL].CONFIG.SystemConnectionString = ReceptorConn
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If

        Finally
            'devolvemos a la inicial
            [GLOBAL].CONFIG.SystemConnectionString = SysConnString
        End Try

    End Sub

    ''' <summary>
    ''' Saves one row. The master record is found by UUID, or built from the row if there is none.
    ''' If no comprobante is linked to it and the company is the issuer or receiver, the comprobante
    ''' and its IVA transfer are saved and the row is marked "Importado ok". Otherwise the row is
    ''' marked IsValid = 2 and its file is moved to the error folder. Every outcome, errors
    ''' included, ends with the log being saved.
    ''' </summary>
    Private Sub Import(Row As DataRow, Counter As Integer, BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String)
        Dim p_CLS_gMaestraBAL As New CLS_gMaestraBAL
        Dim p_gMaestraInfo As CLS_gMaestraInfo

        Dim p_gComprobanteInfo As CLS_gComprobanteInfo = Nothing
        Dim p_gComprobanteBAL As New CLS_gComprobanteBAL

        Dim p_BitacoraBAL As New CLS_BitacoraBAL

        Dim p_gTrasladosBLL As New CLS_gTrasladosBAL
        Dim p_gTrasladosInfo As CLS_gTrasladosInfo

        Dim p_gRetencionesBLL As New CLS_gRetencionesBAL


        Dim p_IoXMLBll As New CLS_IoXMLBAL

        ' The folder parameters are replaced with the editor texts. So even when GetDirectoryFiles
        ' passed empty folders, MoverArchivoExcepcion gets real paths.
        ErrorPath = Me.ImportErrorPathButtonEdit.Text
        ProcessedPath = Me.ImportProcesedPathButtonEdit.Text

        Dim gMaestraID As Integer = 0

        Try
            Application.DoEvents()
            ' Row("UUID") finds the "uuid" column because column lookup ignores case.
            p_gMaestraInfo = p_CLS_gMaestraBAL.GetEntityObjectsByUUID(Row("UUID"))

            If p_gMaestraInfo Is Nothing Then
                p_gMaestraInfo = CreategMaestraObject(Row)

                ' An empty discount cell becomes 0, so the master's numeric field is never set
                ' from an empty string.
                p_gMaestraInfo.Descuento = If(String.IsNullOrWhiteSpace(Row("Descuento").ToString), 0, Row("Descuento"))
            Else
                ' An existing master keeps its ID. The comprobante lookup by that ID decides
                ' whether this is a duplicate.
                gMaestraID = p_gMaestraInfo.ID
                p_gComprobanteInfo = p_gComprobanteBAL.GetEntityObject(gMaestraID)


            End If


            If p_gComprobanteInfo Is Nothing Then

                ' Rows where the company is neither the issuer nor the receiver are rejected, so
                ' other companies' documents are never saved under this one.
                If CompanyInfo.Rfc = Row("RFCEmisor") OrElse CompanyInfo.Rfc = Row("RFCReceptor") Then
                    p_gComprobanteInfo = New CLS_gComprobanteInfo
                    With p_gComprobanteInfo
                        .CondicionesDePago = ""
                        If Not String.IsNullOrWhiteSpace(Row("Descuento").ToString) Then
                            .Descuento = CDbl(Row("Descuento"))
                        End If
                        .EmisorCalle = ""
                        .EmisorCodigoPostal = ""
                        .EmisorColonia = ""
                        .EmisorEstado = ""
                        .EmisorMunicipio = ""
                        .EmisorNoExterior = ""
                        .EmisorPais = ""
                        .EmisorRazonSocial = Row("RazonSocialEmisor")
                        .EmisorRFC = Row("RFCEmisor")
                        ' The date comes from a string cell and is converted implicitly under the
                        ' es-MX culture set in Load.
                        .InvoiceDate = Row("FechaFacturacion")
                        .FechaTimbrado = CDate(Row("FechaTimbrado"))
                        .Folio = Row("Folio")
                        .FormaDePago = Row("FormaDePago")
                        ' A new master is saved here, and the ID that Save returns becomes the
                        ' link. An existing master's ID is used as it is.
                        .IdgMaestra = IIf(gMaestraID > 0, gMaestraID, p_CLS_gMaestraBAL.Save(p_gMaestraInfo, Row("FullFileName"), Nothing))
                        .NoCertificadoSAT = ""
                        .ReceptorCalle = ""
                        .ReceptorCodigoPostal = ""
                        .ReceptorColonia = ""
                        .ReceptorEstado = ""
                        .ReceptorMunicipio = ""
                        .ReceptorNoExterior = ""
                        .ReceptorPais = ""
                        .ReceptorRazonSocial = Row("RazonSocialReceptor")
                        .ReceptorRFC = Row("RFCReceptor")
                        .SelloCFD = ""
                        .SelloSAT = ""
                        .Serie = Row("Serie")
                        .Subtotal = CDbl(Row("Subtotal"))
                        .Total = CDbl(Row("Total"))
                        ' Upper-cased the same way as the master's uuid, so UUID lookups match
                        ' either record.
                        .UUID = Row("UUID").ToString.ToUpper
                        .Iva = If(String.IsNullOrWhiteSpace(Row("Iva").ToString), 0, Row("Iva"))
                    End With


                    ' SaveLayout returns the new ID. The IVA transfer below is written only when
                    ' that ID is positive.
                    p_gComprobanteInfo.Id = p_gComprobanteBAL.SaveLayout(p_gComprobanteInfo)
                    Row("ResultMessage") = "Importado ok"
                    BitacoraInfo.IdgMaestra = p_gComprobanteInfo.IdgMaestra
                    BitacoraInfo.Message = Row("ResultMessage")

                    ' Looks for an existing IVA transfer (clave 002, factor Tasa) with the same
                    ' amount for this comprobante. If one is found, that object is filled and
                    ' saved again; otherwise a new one is created.
                    If p_gComprobanteInfo.Id > 0 Then
                        'Grabamos los traslados del iva
                        p_gTrasladosInfo = p_gTrasladosBLL.GetEntityObjects(String.Format("[{0}]='002' AND [{1}]='IVA' AND [{2}]='Tasa' AND [{3}]={4} AND [{5}]={6} ", "Clave_Impuesto", "impuesto", "Tipo Factor", "importe", p_gComprobanteInfo.Iva, "IdComprobante", p_gComprobanteInfo.Id), p_gTrasladosBLL.ConnectionString)

                        If p_gTrasladosInfo Is Nothing Then
                            p_gTrasladosInfo = New CLS_gTrasladosInfo
                        End If

                        p_gTrasladosInfo.IdComprobante = p_gComprobanteInfo.Id
                        p_gTrasladosInfo.Clave_Impuesto = "002"
                        p_gTrasladosInfo.impuesto = "IVA"
                        p_gTrasladosInfo.TipoFactor = "Tasa"
                        With p_gTrasladosInfo
                            ' TasaIva comes from the [TasaIVA=...] entry that cargaSourceTable
                            ' pulled out of Observaciones1. An empty cell becomes 0.
                            .tasa = If(String.IsNullOrWhiteSpace(Row("TasaIva").ToString), 0, Row("TasaIva"))
                            .importe = p_gComprobanteInfo.Iva
                        End With


                        p_gTrasladosBLL.Save(p_gTrasladosInfo)

                    End If
                Else
                    ' IsValid = 2 makes RowStryle paint this row, and the same message goes to the
                    ' log.
                    Row("ResultMessage") = "El comprobante no fue emitido por ni para esta empresa"
                    Row("IsValid") = 2
                    BitacoraInfo.IdgMaestra = gMaestraID
                    BitacoraInfo.Message = Row("ResultMessage")

                    ' Moves the text file from this month's processed folder to this month's error
                    ' folder.
                    MoverArchivoExcepcion(ProcessedPath, ErrorPath, Row("FileName"))

                End If
            Else
                ' The message shows Serie and Folio joined by a dash, for example "A-123".
                Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row("Serie"), Row("Folio"))
                Row("IsValid") = 2
                BitacoraInfo.IdgMaestra = gMaestraID
                BitacoraInfo.Message = Row("ResultMessage")

                MoverArchivoExcepcion(ProcessedPath, ErrorPath, Row("FileName"))
            End If


        Catch ex As Exception
            ' The error is recorded on the row and in the log and is not rethrown, so the batch
            ' continues with the next row.
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = Row("ResultMessage")


        Finally
            ' The Finally block saves the log for every outcome. The IdgMaestra on the log is set
            ' only on the paths above that assign it.
            Application.DoEvents()
            Me.ValidateFiles1GridView.FocusedRowHandle = Counter - 2
            p_BitacoraBAL.Save(BitacoraInfo)

        End Try
    End Sub

    ''' <summary>
    ''' Builds one grid row from a parsed master record. The year and month come from the stamping
    ''' date when the general configuration's TipoFecha is "Fecha de Timbrado", and from the invoice
    ''' date otherwise. Without a configuration, Anio stays 0 and Mes stays "". For example, a
    ''' stamping date in month 3 gives Mes "Marzo".
    ''' </summary>
    Private Function cargaSourceTable(gMaestra As CLS_gMaestraInfo, DT As DataTable, FilePath As String) As DataRow
        Dim row As DataRow = DT.NewRow

        Dim p_FileInfo As IO.FileInfo = New IO.FileInfo(FilePath)


        Dim FileName As String = p_FileInfo.Name
        Dim Anio As Integer
        Dim Mes As String = ""

        Dim GenconfigDAL As New CLS_GeneralConfigDAL
        Dim GenConfigInfo As CLS_GeneralConfigInfo = GenconfigDAL.GetEntityObjects

        If GenConfigInfo IsNot Nothing Then
            If GenConfigInfo.TipoFecha = "Fecha de Timbrado" Then
                Anio = Year(gMaestra.FechaTimbrado)
                Mes = MesEsp(Month(gMaestra.FechaTimbrado))
            Else
                Anio = Year(gMaestra.FechaFacturacion)
                Mes = MesEsp(Month(gMaestra.FechaFacturacion))
            End If
        End If


        With gMaestra
            row("FechaFacturacion") = .FechaFacturacion
            row("FechaTimbrado") = .FechaTimbrado
            ' A new row is always "1" or "0". Import may later change it to 2.
            row("IsValid") = IIf(.IsValid, "1", "0")
            row("Origen") = .Origen
            ' Upper-cased so that the UUID lookup in Import and the comprobante's UUID use the
            ' same form.
            row("uuid") = .uuid.ToUpper
            row("Serie") = .Serie
            row("RFCEmisor") = .RFCEmisor
            row("RFCReceptor") = .RFCReceptor
            row("RazonSocialEmisor") = .RazonSocialEmisor
            row("RazonSocialReceptor") = .RazonSocialReceptor
            row("Subtotal") = .Subtotal
            row("FullFileName") = FilePath
            row("Iva") = .Iva
            row("Total") = .Total
            row("XML") = ""
            row("Folio") = .Folio
            row("TipoComprobante") = (.TipoComprobante).ToLower
            row("ResultMessage") = ""
            row("FileName") = FileName
            row("IdBitacora") = ""
            row("Anio") = Anio
            row("Mes") = Mes
            row("Moneda") = .Moneda
            row("TipoCambio") = .TipoDeCambio
            ' Takes the branch number that the branch handler put on the column's default. When no
            ' default is set, the cell is "".
            row("Sucursal") = If(DT.Columns("Sucursal").DefaultValue Is DBNull.Value, "", DT.Columns("Sucursal").DefaultValue)
            row("Version") = .Version
            row("FormaDePago") = .FormaDePago
            row("MetodoDePago") = .MetodoDePago
            row("TipoNomina") = .TipoNomina
            row("ClaveNomina") = .ClaveNomina
            row("PeriocidadPago") = .PeriodicidadPago
            row("Cancelado") = .Cancelado
            row("Descuento") = .Descuento
            ' Reads the [TasaIVA=...] entry from Observaciones1. The column name differs from
            ' "TasaIva" only by case, so it reaches that column.
            row("TasaIVA") = GetStringValue(.Observaciones1, "TasaIVA")

        End With

        Return row
    End Function

    ''' <summary>
    ''' Reads a value from text made of [Key=value] entries. Example: "[TasaIVA=0.16][Moneda=MXN]"
    ''' with key "TasaIVA" splits on the brackets into "TasaIVA=0.16" and "Moneda=MXN", finds the
    ''' item that starts with "TasaIVA=", and returns the text after position 8 (key length 7 plus
    ''' the "="), which is "0.16". It returns Nothing when the key is absent, when either argument
    ''' is empty, or on any error.
    ''' </summary>
    Public Function GetStringValue(str As String, Key As String) As String
        Try
            If Not String.IsNullOrEmpty(str) AndAlso Not String.IsNullOrEmpty(Key) Then
                If str.Contains(String.Format("[{0}=", Key.Trim())) Then
                    Dim items As List(Of String) = str.Split({"[", "]"}, StringSplitOptions.RemoveEmptyEntries).ToList
                    Dim Ws As String = items.Find(Function(x) x.StartsWith(Key & "="))
                    If Not String.IsNullOrWhiteSpace(Ws) Then
                        Return Ws.Substring(Key.Length + 1, Ws.Length - Key.Length - 1).Trim
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Turns a grid row of string cells back into a typed master record. It normalises Origen and
    ''' TipoComprobante and looks up a "sin clasificar" grouping for them. It returns Nothing only
    ''' when the row is Nothing, and conversion errors propagate to Import's Catch.
    ''' </summary>
    Public Shared Function CreategMaestraObject(Row As DataRow) As CLS_gMaestraInfo
        Try
            If Row IsNot Nothing Then
                Dim gMaestra As New CLS_gMaestraInfo
                Dim gAgrupacionesBAL As New CLS_AgrupacionesBAL
                With gMaestra
                    'Info
                    .FechaTimbrado = CDate(Row("FechaTimbrado"))
                    .Folio = If(Row("Folio") IsNot DBNull.Value, Row("Folio").ToString.Trim, "")
                    .FechaFacturacion = CDate(Row("FechaFacturacion"))
                    .Iva = CDbl(Row("Iva"))

                    'Origen
                    Dim gAgrupacionesInfo As CLS_AgrupacionesInfo
                    ' Only the listed spellings are mapped. Any other Origen leaves the property
                    ' unset, and that unset value is then used for the grouping lookup.
                    Select Case Row("Origen").ToString.ToLower
                        Case "cliente", "clientes" : .Origen = "Clientes"
                        Case "proveedor", "proveedores" : .Origen = "Proveedores"
                        Case "pagos" : .Origen = "Pagos"
                        Case "recibonomina" : .Origen = "Recibos de Nómina"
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
                    ' The single uppercase letters I, E, T, N and P become full lower-case names.
                    ' Any other value is lower-cased as it is, so "Ingreso" becomes "ingreso".
                    If Trim(Row("TipoComprobante")) = "I" Then
                        .TipoComprobante = "ingreso"
                    ElseIf Trim(Row("TipoComprobante")) = "E" Then
                        .TipoComprobante = "egreso"
                    ElseIf Trim(Row("TipoComprobante")) = "T" Then
                        .TipoComprobante = "traslado"
                    ElseIf Trim(Row("TipoComprobante")) = "N" Then
                        .TipoComprobante = "nomina"
                    ElseIf Trim(Row("TipoComprobante")) = "P" Then
                        .TipoComprobante = "pago"
                    Else
                        .TipoComprobante = (Row("TipoComprobante").ToString.ToLower)
                    End If

                    ' CInt accepts the "0" that cargaSourceTable writes when there is no
                    ' configuration.
                    .Año = CInt(Row("Anio"))
                    .Mes = Row("Mes")
                    .Moneda = Row("Moneda").ToString.Trim
                    ' The exchange rate is set only when the cell holds a number. Otherwise the
                    ' property keeps its default.
                    If IsNumeric(Row("TipoCambio")) Then
                        .TipoDeCambio = IIf(IsDBNull(Row("TipoCambio")), 0, Row("TipoCambio"))
                    End If
                    .Informacion = "No se ha validado este documento."
                    'Obtenemos la agrupación'
                    gAgrupacionesInfo = gAgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, .TipoComprobante)
                    ' Fallback chain: a nómina row with no grouping tries "egreso" next, then any
                    ' row still without one tries "ingreso". If every lookup fails, AgrupacionId
                    ' is left unset.
                    If Trim(Row("TipoComprobante")) = "N" AndAlso gAgrupacionesInfo Is Nothing Then
                        gAgrupacionesInfo = gAgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, "egreso")
                    End If

                    If gAgrupacionesInfo Is Nothing Then
                        gAgrupacionesInfo = gAgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, "ingreso")
                    End If

                    If gAgrupacionesInfo IsNot Nothing Then
                        .AgrupacionId = gAgrupacionesInfo.Id
                    End If

                    .FormaDePago = Row("FormaDePago")
                    .MetodoDePago = Row("MetodoDePago")
                End With

                Return gMaestra
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps month numbers 1 to 12 to their Spanish names. Any other number returns "".
    ''' </summary>
    Public Function MesEsp(Op As Integer) As String
        Dim s As String = ""
        Select Case Op
            Case 1
                s = "Enero"
            Case 2
                s = "Febrero"
            Case 3
                s = "Marzo"
            Case 4
                s = "Abril"
            Case 5
                s = "Mayo"
            Case 6
                s = "Junio"
            Case 7
                s = "Julio"
            Case 8
                s = "Agosto"
            Case 9
                s = "Septiembre"
            Case 10
                s = "Octubre"
            Case 11
                s = "Noviembre"
            Case 12
                s = "Diciembre"

        End Select

        Return s
    End Function

    ''' <summary>
    ''' Moves a rejected file between this month's subfolders. Format(Now, "_yyyyMM") adds a folder
    ''' named with an underscore, the four-digit year and the two-digit month to both paths. Only
    ''' the error folder is created here; if the file is not in the processed month folder, nothing
    ''' moves. An existing copy in the error folder is deleted only when there is a source file to
    ''' replace it.
    ''' </summary>
    Public Sub MoverArchivoExcepcion(ProcessedPath As String, ErrorPath As String, FileName As String)
        ProcessedPath += String.Format("\{0}", Format(Now, "_yyyyMM"))
        ErrorPath += String.Format("\{0}", Format(Now, "_yyyyMM"))
        If Not Directory.Exists(ErrorPath) Then
            Directory.CreateDirectory(ErrorPath)
        End If

        Dim PathOrigen As String = System.IO.Path.Combine(ProcessedPath, FileName)
        Dim PathDestino As String = System.IO.Path.Combine(ErrorPath, FileName)

        'Si existe el archivo duplicado lo eliminamos (No podemos tener 2 archivos con el mismo nombre, y si se mueve 1 a diferente carpeta es más dificil hacer busquedas y saber que pasó con el resultado final)
        If File.Exists(PathDestino) AndAlso File.Exists(PathOrigen) Then
            File.Delete(PathDestino)
        End If

        If File.Exists(PathOrigen) Then
            File.Move(PathOrigen, PathDestino)
        End If
    End Sub

    ''' <summary>
    ''' Same folder picker as the shared handler, wired to the received-documents folder editor.
    ''' </summary>
    Private Sub ImportXMLRecibidasEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibidasEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Same folder picker, wired to the receipts folder editor.
    ''' </summary>
    Private Sub ImportXMLRecibosEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibosEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
