' Loads invoice vouchers from txt files into the company database and shows each one as a grid row
' with its result message. Files come from one of four sources: a single chosen file, a chosen
' folder, the configured import folders, or the folder of a branch picked in a lookup. The branch
' can be preset through SucursalParam for an unattended run that closes the form when done. Each
' txt is parsed by CLS_ImportTxtFileBAL, each record becomes a text-typed grid row in
' cargaSourceTable, and ImportComprobante saves it through Import into the default database or
' into the databases matched by RFC. All paths share the grid table held in m_DataSource, and the
' bEnableEvents flag stops one handler from starting while another is running.
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports System.Globalization
Imports LORVAVEX.MINETRA.WinForms

''' <summary>
''' Formulario qure gestiona las importaciones de los CFD obtenidos desde los txt
''' </summary>
Public Class ImportInvoicesForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Private Member's"

    ''' <summary>
    ''' Backing table of the validated-files grid. Rows are created with NewRow on this table and
    ''' then added to the grid's DataSource, so both must always be the same object; every place
    ''' that replaces one assigns the other right after.
    ''' </summary>
    Private m_DataSource As System.Data.DataTable = Nothing
    ''' <summary>
    ''' Module configuration read in LoadImportOptions. It supplies the error, processed and xml
    ''' folders and is passed to ImportDocument by the single-file import. It stays Nothing until
    ''' the form has loaded.
    ''' </summary>
    Private generalConfigBAL As CLS_GeneralConfigBAL
    Private generalConfigInfo As CLS_GeneralConfigInfo
    ''' <summary>
    ''' Cuenta Clases.
    ''' </summary>
    ''' <remarks></remarks>
    Dim CompanyBAL As New CLS_CompaniaBAL
    ''' <summary>
    ''' Cuenta entidades
    ''' </summary>
    ''' <remarks></remarks>
    Dim CompanyInfo As New CLS_CompaniaInfo

    ''' <summary>
    ''' Saves one log entry per Import call, always from Import's Finally block.
    ''' </summary>
    Dim BitacoraBal As New CLS_BitacoraBAL
    ''' <summary>
    ''' Branch number set by the caller before the form loads. When it is set and the branch book
    ''' has rows, LoadImportOptions selects it in the lookup, and that selection starts the import
    ''' straight away.
    ''' </summary>
    Dim _SucursalParam As String
    Dim m_ConnectionString As String
    Dim _IsAutomatic As Boolean


#End Region


#Region "Properties"
    Public Property SucursalParam() As String
        Set(ByVal value As String)
            _SucursalParam = value
        End Set
        Get
            Return _SucursalParam
        End Get
    End Property

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True by LoadImportOptions when SucursalParam drives an import. The Load handler then
    ''' closes the form in its Finally block, once loading and the import have ended.
    ''' </summary>
    Public Property IsAutomatic() As Boolean
        Get
            Return _IsAutomatic
        End Get
        Set(ByVal value As Boolean)
            _IsAutomatic = value
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Form's Events"

    ''' <summary>
    ''' Checks that company data exists, then loads the folders and the branch setup once. In
    ''' unattended mode the import runs inside this handler, and the handler then closes the form.
    ''' </summary>
    Private Sub ImportInvoicesForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Fixes the thread culture to es-MX, so dates and amounts turned into text or parsed
        ' during the import follow that format whatever the machine settings are.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")
        Try
            ' Import compares CompanyInfo.Rfc with each voucher, so without stored company data
            ' nothing can be classified. The form therefore offers the company configuration
            ' dialog and closes whether or not the user opens it.
            CompanyInfo = CompanyBAL.GetCompaniaInfo
            If CompanyInfo Is Nothing Then 'Sino existe, mostramos mensaje y abrimos el formulario de configuración de la compañia
                If MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbCrLf), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Dim CompanyBookInfo As New CLS_BookInfo
                    CompanyBookInfo = (New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetBook("eFact_CompanyInfo")
                    Using m_Form As New LORVAVEX.MINETRA.WinForms.eBook.CompanyInfoForm
                        m_Form.BookId = CompanyBookInfo.Id
                        m_Form.ShowDialog()
                    End Using
                End If
                ' Closing, disposing and returning here skips all option loading below. The user
                ' has to reopen the form after configuring the company.
                Me.Close()
                Me.Dispose()
                Return
            End If
        Catch ex As Exception
            ' An exception while reading the company is only shown. Loading then continues to the
            ' option setup below.
            MessageBox.Show(String.Format("ImportInvoicesForm_Load: {0}", ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try

        ' bStart makes the setup run only once. bEnableEvents is cleared during it, so change
        ' events raised while controls are filled are ignored. The one exception is where
        ' LoadImportOptions turns the flag back on to start a branch import.
        If bStart Then 'Just Once
            bStart = False 'Just Once
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                SetProgramMessage("Cargando módulo.")
                FormNameBarStaticItem.Caption = Me.Name
                Try
                    LoadImportOptions()
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                    Cursor = System.Windows.Forms.Cursors.Default
                    ' In unattended mode the whole branch import has already run synchronously
                    ' inside LoadImportOptions, so closing here ends the run.
                    If IsAutomatic Then
                        Me.Close()
                    End If
                End Try
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Imports the vouchers of one txt chosen by the user. Files are moved using the error and
    ''' processed folders shown in the editors.
    ''' </summary>
    Private Sub ImportTXTBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportTXTBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Windows.Forms.Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")
            Try
                Dim FilePath As String = WinForms.Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Importacion de txt", "txt files (*.txt)|*.txt", ".txt")
                If Not String.IsNullOrWhiteSpace(FilePath) Then
                    SplashScreenManager2.ShowWaitForm()
                    SplashScreenManager2.SetWaitFormCaption("Obteniendo información")
                    SplashScreenManager2.SetWaitFormDescription("Validando txt...")
                    ' A fresh table is bound first. This way the table returned by ImportDocument
                    ' holds only this file's rows, and the loop below can walk all of them.
                    m_DataSource = CreateSourceTable()
                    ValidatedFilesGridControl.DataSource = m_DataSource
                    Dim ErrorPath As String = ImportErrorPathButtonEdit.Text
                    Dim ProcessedPath As String = ImportProcesedPathButtonEdit.Text
                    ' Passed as Nothing. ImportComprobante creates its own log entry for each
                    ' voucher.
                    Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                    ' One-based position, used in the progress text and passed to
                    ' ImportComprobante, which uses it to move the grid focus.
                    Dim row As Integer = 1
                    Dim ItemDataSource As DataTable = ImportDocument(generalConfigInfo, FilePath, ProcessedPath, ErrorPath, BitacoraInfo)
                    For Each LoadDataSourceRow As DataRow In ItemDataSource.Rows
                        SplashScreenManager2.SetWaitFormCaption("Importando comprobantes")
                        SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", row, ItemDataSource.Rows.Count))
                        ImportComprobante(LoadDataSourceRow, row, BitacoraInfo, ProcessedPath, ErrorPath)
                        row += 1
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("ImportTXTBarButtonItem_ItemClick: {0}", ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information))
            Finally
                bEnableEvents = True
                Cursor = Windows.Forms.Cursors.Default
                SetProgramMessage("")
                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Clears the grid, asks for a folder, and imports every txt under it, subfolders included,
    ''' with file moves on.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource
                ' An empty result, such as a cancelled folder dialog, leaves the freshly cleared
                ' grid as it is.
                Dim directory As String = WinForms.Common.Classes.CLS_Directory.SelectPath 'Obtenemos el directorio a importar
                If Not String.IsNullOrEmpty(directory) Then GetDirectoryFiles(directory, True)
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Windows.Forms.Cursors.Default
                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
            End Try
        End If

    End Sub

    Private Sub StartBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)


        If bEnableEvents Then

            bEnableEvents = False
            SetProgramMessage("Iniciando importacion al sistema.")
            Try
                If Not TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count > 0 Then
                    Exit Try
                End If
                Dim ErrorPath As String = ImportErrorPathButtonEdit.Text
                Dim ProcessedPath As String = ImportProcesedPathButtonEdit.Text
                Dim BitacoraInfo As New CLS_BitacoraInfo
                SplashScreenManager2.ShowWaitForm()
                SplashScreenManager2.SetWaitFormCaption("Importando al sistema.")
                For Each row As DataRow In TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows

                Next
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
    ''' Imports from the three configured folders in turn. The table is not recreated, so new rows
    ''' are added to whatever the grid already shows. A folder whose text equals one already
    ''' searched is skipped so its files are not imported twice. The comparison is on exact text, so
    ''' "C:\a" and "C:\a\" count as two folders.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        Try
            'Validamos que el directorio a importar no este vacio y que exista
            If Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text) AndAlso Directory.Exists(ImportXmlPathButtonEdit.Text) Then
                'Para hacer la busqueda de los xml en el directorio, estos se deben convertir a información del posible comprobante.
                GetDirectoryFiles(ImportXmlPathButtonEdit.Text, True)
            End If
            If Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text) AndAlso ImportXMLRecibidasEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso Directory.Exists(ImportXMLRecibidasEdit.Text) Then
                'Para hacer la busqueda de los xml en el directorio, estos se deben convertir a información del posible comprobante.
                GetDirectoryFiles(ImportXMLRecibidasEdit.Text, True)
            End If
            If Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text) AndAlso ImportXMLRecibosEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso ImportXMLRecibosEdit.Text <> ImportXMLRecibidasEdit.Text AndAlso Directory.Exists(ImportXMLRecibosEdit.Text) Then
                'Para hacer la busqueda de los xml en el directorio, estos se deben convertir a información del posible comprobante.
                GetDirectoryFiles(ImportXMLRecibosEdit.Text, True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub

#Region "VistaPrevia"
    Private Sub PreviewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub
#End Region

#Region "ExportarExcel"
    Private Sub ExcelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub
#End Region

    ''' <summary>
    ''' Shades rows whose IsValid cell holds "2", the value Import writes when a voucher is
    ''' rejected, is a duplicate or fails. cargaSourceTable writes only "1" or "0", so a row is
    ''' shaded only after its import attempt.
    ''' </summary>
    Private Sub RowStryle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        Try

            ' Negative handles belong to group or special rows, which have no data cells.
            If e.RowHandle >= 0 Then
                If Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then

                    ' All grid columns are String typed, so the integer 2 that Import stores comes
                    ' back here as the text "2".
                    Dim estatus As String = CType(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid")), String)

                    If Not String.IsNullOrEmpty(estatus) Then


                        If estatus = "2" Then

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
    ''' Shared by the xml, error and processed folder editors. The chosen folder replaces the text
    ''' of whichever editor raised the click.
    ''' </summary>
    Private Sub ImportXmlPathButtonEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXmlPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick, ImportProcesedPathButtonEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub


    ''' <summary>
    ''' Runs the import for the branch picked in the lookup. Its folder comes from the
    ''' ImportFilePath column of the branch book. It is also the route an unattended run takes, when
    ''' LoadImportOptions sets EditValue.
    ''' </summary>
    Private Sub SucursalLookUpEdit_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles SucursalLookUpEdit.EditValueChanged
        If bEnableEvents Then
            bEnableEvents = False
            Try
                SetProgramMessage("Cargamos la configuración de la sucursal a importar...")
                ' IsNumeric guards the CInt below. A cleared lookup (Nothing) or text that is not
                ' a number only shows a warning.
                If SucursalLookUpEdit.EditValue IsNot Nothing AndAlso IsNumeric(SucursalLookUpEdit.EditValue) Then
                    'Obtenemos el objeto del combo seleccionado
                    Dim selectedItem As Integer = CInt(SucursalLookUpEdit.EditValue)

                    Dim SucursalDT As DataTable = CType(SucursalLookUpEdit.Properties.DataSource, DataTable)
                    If SucursalDT IsNot Nothing AndAlso SucursalDT.Rows.Count > 0 Then
                        'Validamos que se haya configurado este campo
                        If Not SucursalDT.Columns.Contains("ImportFilePath") Then
                            MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePath] del book [aud_sucursal]")
                            Return
                        End If
                        ' Finds the branch by NUM_DOC, with a filter such as "NUM_DOC = 7". Only
                        ' the first matching row is used.
                        Dim SucursalRows As DataRow() = SucursalDT.Select(String.Format("NUM_DOC = {0}", selectedItem), "", DataViewRowState.CurrentRows)

                        'Validamos que hayan datos
                        If SucursalRows IsNot Nothing AndAlso SucursalRows.Length > 0 Then
                            'Cargamos la información en los controles del programa
                            ImportXmlPathButtonEdit.EditValue = SucursalRows(0).Item("ImportFilePath").ToString

                            'Una vez asignados los valores, mandamos a cargar los archivos en el Grid
                            Dim sourceDataTable As DataTable = CType(ValidatedFilesGridControl.DataSource, DataTable)
                            ' Clear keeps the same table object, so the grid source and
                            ' m_DataSource stay the same table. Setting the Sucursal default makes
                            ' cargaSourceTable put this branch number into every row it creates
                            ' from now on.
                            sourceDataTable.Clear()
                            sourceDataTable.Columns("Sucursal").DefaultValue = selectedItem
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
                Cursor = Windows.Forms.Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the empty grid table with one column per name below. A DataColumn created from a name
    ''' alone has type String, so every value stored later, dates and amounts included, is kept as
    ''' its text form. Names used elsewhere that differ only in case, such as "UUID" or
    ''' "ExtraNumerico1", still find these columns, because DataTable name lookup falls back to a
    ''' case-insensitive match.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Try
            Dim itemResultDataTable As New DataTable
            Dim columNames() As String = {"FechaFacturacion", _
                                          "FechaTimbrado", _
                                          "IsValid", _
                                          "Origen", _
                                          "uuid", _
                                          "Serie", _
                                          "RFCEmisor", _
                                          "RFCReceptor", _
                                          "RazonSocialEmisor", _
                                          "RazonSocialReceptor", _
                                          "Subtotal", _
                                          "FullFileName", _
                                          "Iva", _
                                          "Total", _
                                          "XML", _
                                          "Folio", _
                                          "TipoComprobante", _
                                          "ResultMessage", _
                                          "FileName", _
                                          "IdBitacora", _
                                          "Anio", _
                                          "Mes", _
                                          "Moneda", _
                                          "TipoCambio", _
                                          "Sucursal", _
                                          "Version", _
                                          "FormaDePago", _
                                          "MetodoDePago", _
                                          "TipoNomina", _
                                          "ClaveNomina", _
                                          "PeriocidadPago", _
                                          "Cancelado", _
                                          "Observacion1", _
                                          "Observacion2", _
                                          "Observacion3", _
                                          "Observacion4", _
                                          "Observacion5", _
                                          "Observacion6", _
                                          "Observacion7", _
                                          "Observacion8", _
                                          "Observacion9", _
                                          "Observacion10", _
                                          "Extranumerico1", _
                                          "Extranumerico2", _
                                          "Extranumerico3", _
                                          "Extranumerico4", _
                                          "Extranumerico5", _
                                          "Extranumerico6", _
                                          "Extranumerico7", _
                                          "Extranumerico8", _
                                          "Extranumerico9", _
                                          "Extranumerico10"}
            For Each ColumnName As String In columNames
                Dim column As New DataColumn(ColumnName)
                itemResultDataTable.Columns.Add(column)
            Next
            Return itemResultDataTable
        Catch ex As Exception
            MessageBox.Show(String.Format("CreateSourceTable: {0}", ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try
    End Function


    ''' <summary>
    ''' Importamos el txt de comprobantes.
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <returns>Regresamos un datatable  con la información de los comprbantes .</returns>
    ''' <remarks></remarks>
    Public Function ImportDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataTable
        ' Parses one txt into master records and adds one grid row per record.
        Try


            Dim _CLS_ImportTxtFileBAL As New CLS_ImportTxtFileBAL
            Dim GMaestratList As New List(Of CLS_gMaestraInfo)
            ' The parser also receives the processed and error folders along with the file path.
            ' Each record it returns becomes one grid row.
            GMaestratList = _CLS_ImportTxtFileBAL.ImportTxtFileBrinoTix(FilePath, ProcessedPath, ErrorPath)
            For Each GMaestratItem As CLS_gMaestraInfo In GMaestratList
                ' cargaSourceTable creates the row from m_DataSource but does not add it. It is
                ' added to the grid's table here, which must be that same table, or Rows.Add
                ' rejects a row that belongs to another table.
                Dim itemRow As DataRow = cargaSourceTable(GMaestratItem, m_DataSource, FilePath)
                If itemRow IsNot Nothing Then TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(itemRow)
                ' DoEvents lets the form and the wait form repaint between records, since this
                ' loop runs on the UI thread.
                Application.DoEvents()

            Next

            ' The whole grid table is returned, not only the rows read from FilePath. Callers skip
            ' the rows it held before the call.
            Return TryCast(ValidatedFilesGridControl.DataSource, DataTable)

        Catch ex As Exception
            MessageBox.Show(String.Format("ImportDocument: {0}", ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try
    End Function


    ''' <summary>
    ''' Reads the module configuration, binds an empty grid table and sets up the folders. It then
    ''' chooses between two modes. In branch mode the lookup is filled and the import may start at
    ''' once. In plain mode the three configured xml folders are shown for a manual search.
    ''' </summary>
    Private Sub LoadImportOptions()
        'Obtenemos la configuración del módulo
        generalConfigBAL = New CLS_GeneralConfigBAL
        generalConfigInfo = generalConfigBAL.GetGeneralConfig
        m_DataSource = CreateSourceTable()
        ValidatedFilesGridControl.DataSource = m_DataSource
        'Establecemos los directorios por default
        If generalConfigInfo IsNot Nothing Then
            With generalConfigInfo
                ' The error and processed folders are created up front so later file moves have a
                ' target. The editors are filled from configuration and can still be changed by
                ' the user.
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

        'Si trabajamos con sucursales, la prioridad el directorio de importación por sucursal,
        'Por lo que primero buscamos si existe el book de sucursales
        Dim bookBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        Dim SucursalesDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset = Nothing
        ' Branch mode applies only when the aud_sucursales book exists and has at least one row.
        ' Otherwise the form falls back to the configured folders.
        If bookBAL.ChkifBookExists("aud_sucursales") Then
            SucursalesDataset = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("aud_sucursales", "")
        End If
        If SucursalesDataset IsNot Nothing AndAlso SucursalesDataset.HeaderTable.Rows.Count > 0 Then
            'Si contamos con sucursales, cargamos el combo y obtenemos la ruta de importación para dicha sucursal.
            SucursalLookUpEdit.Properties.DataSource = SucursalesDataset.HeaderTable
            SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"
            'Validamos que se haya configurado este campo
            If Not SucursalesDataset.HeaderTable.Columns.Contains("ImportFilePath") Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePath] en el book [Aud_Sucursales].")
            End If
            'Si existe el parámetro sucursal, se asigna y en el evento el cambio de valor del edit se procesarán la importación
            If SucursalParam IsNot Nothing Then
                ' Load has cleared bEnableEvents. Turning it back on lets the EditValueChanged
                ' handler run the whole import synchronously when EditValue is set on the next
                ' line. A SucursalParam that is not a number makes CType throw, and the Load
                ' handler reports it.
                bEnableEvents = True
                SucursalLookUpEdit.EditValue = CType(SucursalParam, Decimal)
                IsAutomatic = True
            End If

        Else
            'Si no usamos Sucursales, ocultamos el combo de sucursales
            SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            'Habilitamos la pestaña de herramientas y habilitamos el botón para cargar manualmente los xml's de algún directorio especifico.
            RibbonPageGroup2.Visible = True
            'Establecemos los directorios por default
            'Si no existen, los creamos
            If Not generalConfigInfo Is Nothing Then
                With generalConfigInfo
                    'Obtenemos las 3 rutas de los xml's para emitidas, recibosdenomina, recibidas
                    Dim ImportXmlPath As String = ""
                    Dim ImportXmlPathRecibidas As String = ""
                    Dim ImportXmlPathRecibos As String = ""
                    Try
                        ' The setting holds up to three comma-separated folders: issued, received
                        ' and payroll receipts. A folder that does not exist keeps its path but
                        ' moves to the drive of the current directory. For example,
                        ' "D:\Facturas\Emitidas" with a current directory on C: becomes
                        ' "C:\Facturas\Emitidas".
                        ImportXmlPath = .ImportXmlPath.Split(",")(0)
                        If IO.Directory.Exists(ImportXmlPath) = False Then
                            Dim PathAux = ImportXmlPath.Substring(Path.GetPathRoot(ImportXmlPath).Length)
                            ImportXmlPath = Path.GetPathRoot(Environment.CurrentDirectory) & PathAux
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        ' If the setting has fewer than two entries, indexing past the end throws
                        ' inside this Try, and the path stays empty. SearchBarButtonItem skips an
                        ' empty path.
                        ImportXmlPathRecibidas = .ImportXmlPath.Split(",")(1)
                        If IO.Directory.Exists(ImportXmlPathRecibidas) = False Then
                            Dim PathAux = ImportXmlPathRecibidas.Substring(Path.GetPathRoot(ImportXmlPathRecibidas).Length)
                            ImportXmlPathRecibidas = Path.GetPathRoot(Environment.CurrentDirectory) & PathAux
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        ' Same rule for the third entry. With fewer than three entries the payroll
                        ' folder stays empty.
                        ImportXmlPathRecibos = .ImportXmlPath.Split(",")(2)
                        If IO.Directory.Exists(ImportXmlPathRecibos) = False Then
                            Dim PathAux = ImportXmlPathRecibos.Substring(Path.GetPathRoot(ImportXmlPathRecibos).Length)
                            ImportXmlPathRecibos = Path.GetPathRoot(Environment.CurrentDirectory) & PathAux
                        End If
                    Catch ex As Exception

                    End Try

                    ImportXmlPathButtonEdit.Text = ImportXmlPath
                    ImportXMLRecibidasEdit.Text = ImportXmlPathRecibidas
                    ImportXMLRecibosEdit.Text = ImportXmlPathRecibos


                End With
            End If

        End If


    End Sub

    ''' <summary>
    ''' Imports every txt under the folder, subfolders included, keeping only files whose creation
    ''' time fits the optional date range. Each file's vouchers go through ImportDocument and then
    ''' ImportComprobante. Any error is rethrown with its stack trace in the message, for the
    ''' calling handler to show.
    ''' </summary>
    Private Sub GetDirectoryFiles(ByVal Directory As String, ByVal MoveTXT As Boolean)
        Try
            SetProgramMessage("Obteniendo información del directorio...")

            Dim DirectoryInfoObject As New DirectoryInfo(Directory)
            Dim TxtFiles As FileInfo() = DirectoryInfoObject.GetFiles("*.txt", SearchOption.AllDirectories)
            ' With MoveTXT False both folders become empty strings. Every caller here passes True.
            Dim ErrorPath As String = IIf(MoveTXT, ImportErrorPathButtonEdit.Text, String.Empty)
            Dim ProcessedPath As String = IIf(MoveTXT, ImportProcesedPathButtonEdit.Text, String.Empty)
            'Obtenemos la configuración general de la aplicación
            Dim ConfigBAL As New CLS_GeneralConfigBAL

            SetProgramMessage("Obteniendo información de la configuración general...")
            ' The configuration is read again here, rather than taken from generalConfigInfo, and
            ' is passed to ImportDocument for each file.
            Dim ConfigInfo As CLS_GeneralConfigInfo = ConfigBAL.GetGeneralConfig
            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption("Obteniendo informacion del  comprobante")
            Application.DoEvents()

            Dim Count As Integer = 1
            SetProgramMessage("Inicia el ciclo entre los documentos...")


            'En el ciclo buscaremos los txt's que se encuentren dentro del directorio, los cual esta el filtro.
            For Each TxtFile In TxtFiles
                'Haremos un filtro por las fechas de creación de los archivos.

                If FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" AndAlso FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" Then 'Filtro por cualquier fecha
                    If TxtFile.CreationTime < FiniTextEdit.DateTime Or TxtFile.CreationTime > FfinTextEdit.DateTime Then Continue For
                Else

                    If FiniTextEdit.EditValue IsNot Nothing AndAlso FiniTextEdit.EditValue.ToString <> "" AndAlso TxtFile.CreationTime < FiniTextEdit.DateTime Then Continue For 'Filtro por fecha de inicio
                    If FfinTextEdit.EditValue IsNot Nothing AndAlso FfinTextEdit.EditValue.ToString <> "" AndAlso TxtFile.CreationTime > FfinTextEdit.DateTime Then Continue For 'Filtro por fecha de fin
                End If
                SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Arhivos", Count, TxtFiles.Count))
                Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                ' The grid table keeps growing across files, and ImportDocument returns the whole
                ' table. The row count before the call marks where this file's rows begin. For
                ' example, with 5 rows already present and 3 vouchers in the file, the table
                ' reaches 8 rows and indices 5 to 7 are imported.
                Dim FirstRow As Integer = TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count
                Dim ItemDataSource As DataTable = ImportDocument(ConfigInfo, TxtFile.FullName, ProcessedPath, ErrorPath, BitacoraInfo)
                Dim row As Integer = 0
                For Index As Integer = FirstRow To ItemDataSource.Rows.Count - 1
                    Dim LoadDataSourceRow As DataRow = ItemDataSource.Rows(Index)
                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Comprobantes", row, ItemDataSource.Rows.Count))
                    ' Count is the file position, not the voucher position, so every voucher of
                    ' one file passes the same value.
                    ImportComprobante(LoadDataSourceRow, Count, BitacoraInfo, ProcessedPath, ErrorPath)
                    row += 1
                Next
                ValidateFiles1GridView.FocusedRowHandle = Count - 1
                Count += 1
                Application.DoEvents()
            Next

        Catch ex As Exception
            ' Wraps the message and stack trace into a new exception so the calling handler shows
            ' where the failure happened.
            Throw New Exception(String.Format("{0}: {1}{2}", ex.Message, vbCrLf, ex.StackTrace))
        Finally
            SetProgramMessage("")
            If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' Picks the target database or databases for one voucher by matching its issuer and receiver
    ''' RFC against the stored company connections, imports it, then restores the system connection.
    ''' </summary>
    Private Sub ImportComprobante(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As CLS_BitacoraInfo, ByVal ProcessedPath As String, ByVal ErrorPath As String)
        Try
            'obtenemos el archivo de conexión
            Dim ConnectionString As String = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
            ' A new log entry is created for each voucher, whatever the caller passed in. It is
            ' shared by every Import call made below for that voucher.
            BitacoraInfo = New CLS_BitacoraInfo
            'Buscamos el las bases de datos si existe el rfc emisor o receptor
            Dim COmpConBAL As New CLS_ComConBAL
            Dim ConfigList As New List(Of CLS_CompConInfo)
            ConfigList = COmpConBAL.GetEntityObjects
            Dim ConnEmisor As String = ""
            Dim ConnReceptor As String = ""
            ' Each stored RFC is compared with both RFCs of the row. If several entries share an
            ' RFC, the last one wins.
            For Each validCon As CLS_CompConInfo In ConfigList
                If validCon.RFC = Row("RFCEmisor") Then
                    ConnEmisor = validCon.Conn
                End If
                If validCon.RFC = Row("RFCReceptor") Then
                    ConnReceptor = validCon.Conn
                End If
            Next
            'Importamos al la conexion original si es que no se encuentra en la tabla de conexiones el Rfc.
            If ConnEmisor = "" AndAlso ConnReceptor = "" Then
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            If ConnEmisor <> "" Then
                PROCNASA.GLOBAL.CONFIG.SystemConnectionString = ConnEmisor
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            If ConnReceptor <> "" Then
                PROCNASA.GLOBAL.CONFIG.SystemConnectionString = ConnReceptor
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            ' Restores the saved connection so later vouchers start from the original database.
            PROCNASA.GLOBAL.CONFIG.SystemConnectionString = ConnectionString


        Catch ex As Exception
            MessageBox.Show(String.Format("ImportComprobante: {0}", ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try
    End Sub

    ''' <summary>
    ''' Saves one voucher into the current database as a master record and a detail record, unless
    ''' it already exists or does not belong to the company. Each outcome is written into the row's
    ''' ResultMessage and IsValid and into the log entry.
    ''' </summary>
    Private Sub Import(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As CLS_BitacoraInfo, ByVal ProcessedPath As String, ByVal ErrorPath As String)
        Try
            Dim gMaestraBAL As New CLS_gMaestraBAL
            Dim gComprobanteInfo As New CLS_gComprobanteInfo
            Dim gComprobanteBAL As New CLS_gComprobanteBAL
            Dim gTrasladosBAL As New CLS_gTrasladosBAL
            Dim gRetencionesBAL As New CLS_gRetencionesBAL
            Dim IoXMLBAL As New CLS_IoXMLBAL

            ' The parameters are replaced with the editors' current text, so the folders passed in
            ' play no part in this method.
            ErrorPath = ImportErrorPathButtonEdit.Text
            ProcessedPath = ImportProcesedPathButtonEdit.Text
            Dim IdgMaestra As Integer = 0

            'Buscamos si el comprobante existe
            gComprobanteInfo = Nothing
            Application.DoEvents()
            ' Existence is checked by UUID. A known UUID loads its detail record through the
            ' master id. An unknown one gets a master object built from the row, which is not
            ' saved yet.
            Dim gMaestraInfo As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(CStr(Row("UUID")))
            If gMaestraInfo Is Nothing Then

                gMaestraInfo = CreategMaestraObject(Row, CompanyInfo)
            Else
                IdgMaestra = gMaestraInfo.ID
                gComprobanteInfo = gComprobanteBAL.GetEntityObject(IdgMaestra)
            End If
            If gComprobanteInfo Is Nothing Then
                ' RFCs are compared as text. A voucher where the company is neither issuer nor
                ' receiver is rejected, and its file is moved to the error folder.
                If CompanyInfo.Rfc = Row("RFCEmisor") OrElse CompanyInfo.Rfc = Row("RFCReceptor") Then
                    'Se llena el objeto  gComprobanteInfo con los datos de la fila
                    gComprobanteInfo = New CLS_gComprobanteInfo

                    gComprobanteInfo.CondicionesDePago = ""
                    gComprobanteInfo.Descuento = 0
                    gComprobanteInfo.EmisorCalle = ""
                    gComprobanteInfo.EmisorCodigoPostal = ""
                    gComprobanteInfo.EmisorColonia = ""
                    gComprobanteInfo.EmisorEstado = ""
                    gComprobanteInfo.EmisorMunicipio = ""
                    gComprobanteInfo.EmisorNoExterior = ""
                    gComprobanteInfo.EmisorPais = ""
                    gComprobanteInfo.EmisorRazonSocial = Row("RazonSocialEmisor")
                    gComprobanteInfo.EmisorRFC = Row("RFCEmisor")
                    gComprobanteInfo.InvoiceDate = Row("FechaFacturacion")
                    gComprobanteInfo.FechaTimbrado = Row("FechaTimbrado")
                    gComprobanteInfo.Folio = Row("Folio")
                    gComprobanteInfo.FormaDePago = Row("FormaDePago")
                    'IMPORT0001
                    gComprobanteInfo.IdgMaestra = If(IdgMaestra > 0, IdgMaestra, gMaestraBAL.Save(gMaestraInfo, Row("FullFileName"), Nothing))
                    gComprobanteInfo.NoCertificadoSAT = ""
                    gComprobanteInfo.ReceptorCalle = ""
                    gComprobanteInfo.ReceptorCodigoPostal = ""
                    gComprobanteInfo.ReceptorColonia = ""
                    gComprobanteInfo.ReceptorEstado = ""
                    gComprobanteInfo.ReceptorMunicipio = ""
                    gComprobanteInfo.ReceptorNoExterior = ""
                    gComprobanteInfo.ReceptorPais = ""
                    gComprobanteInfo.ReceptorRazonSocial = Row("RazonSocialReceptor")
                    gComprobanteInfo.ReceptorRFC = Row("RFCReceptor")

                    gComprobanteInfo.SelloCFD = ""
                    gComprobanteInfo.SelloSAT = ""
                    gComprobanteInfo.Serie = Row("Serie")
                    gComprobanteInfo.Subtotal = Row("Subtotal")
                    gComprobanteInfo.Total = Row("Total")
                    gComprobanteInfo.UUID = Row("UUID").ToString.ToUpper

                    'Se insertan los datos en la tabla de gComprobante
                    gComprobanteBAL.SaveLayout(gComprobanteInfo)
                    ' Marks success on the grid row and copies the message and master id into the
                    ' log entry.
                    Row("ResultMessage") = "Importado ok"
                    BitacoraInfo.IdgMaestra = gComprobanteInfo.IdgMaestra
                    BitacoraInfo.Message = Row("ResultMessage")

                Else
                    Row("ResultMessage") = "El comprobante no fue emitido por ni para esta empresa"
                    Row("IsValid") = 2 'False
                    BitacoraInfo.IdgMaestra = IdgMaestra
                    BitacoraInfo.Message = Row("ResultMessage")
                    MoverArchivoExcepcion(ProcessedPath, ErrorPath, Row("FileName"))
                End If
            Else
                ' Both master and detail already exist, so the voucher is reported by serie and
                ' folio, for example "Ya existe el comprobante A-15", and its file goes to the
                ' error folder.
                Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row("Serie"), Row("Folio"))
                Row("IsValid") = 2 'False
                BitacoraInfo.IdgMaestra = IdgMaestra
                BitacoraInfo.Message = Row("ResultMessage")
                MoverArchivoExcepcion(ProcessedPath, ErrorPath, Row("FileName"))
            End If
        Catch ex As Exception
            ' Any failure marks the row with IsValid 2 and the exception text, so RowStyle shades
            ' it.
            MessageBox.Show(String.Format("Import: {0}", ex.StackTrace, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = Row("ResultMessage")
        Finally
            Application.DoEvents()
            ValidateFiles1GridView.FocusedRowHandle = Counter - 2
            ' The log entry is saved for every outcome, with the message set by whichever branch
            ' ran.
            BitacoraBal.Save(BitacoraInfo)
        End Try
    End Sub

#Region "Rutinas Helpers"

    ''' <summary>
    ''' Payment vouchers are always typed "pago", whatever the source said. Origen is upper-cased
    ''' first, so "Pagos" and "PAGOS" both match.
    ''' </summary>
    Public Shared Function ValidarTipoComprobante(ByVal Origen As String, ByVal TipoComprobante As String) As String
        'Validación de tipo
        If Origen.ToUpper.Equals("PAGOS") Then
            Return "pago"
        End If
        Return TipoComprobante
    End Function
    ''' <summary>
    ''' Resolves a payment voucher to the company's side of it. If the company RFC equals the
    ''' issuer, the result is "Clientes"; if it equals the receiver, "Proveedores". The issuer is
    ''' checked first, so a payment where both match gives "Clientes". When neither matches, "Pagos"
    ''' is kept. RFCs are compared case-sensitively.
    ''' </summary>
    Public Shared Function ValidarOrigen(ByVal Origen As String, ByVal RfcEmpresa As String, ByVal RfcEmisor As String, ByVal RfcReceptor As String) As String
        'Validación del origen (aquí se hace pues desde el api tenemos la información de cvarios clientes pero los comprobantes son recibidos en un mismo correo
        If Origen.ToUpper.Equals("PAGOS") Then
            If RfcEmpresa.Equals(RfcEmisor) Then
                Return "Clientes"
            End If
            If RfcEmpresa.Equals(RfcReceptor) Then
                Return "Proveedores"
            End If
        End If
        Return Origen
    End Function


    ''' <summary>
    ''' Builds, but does not add, a grid row from one parsed master record. The year and month come
    ''' from the date type chosen in configuration.
    ''' </summary>
    Private Function cargaSourceTable(ByVal gMaestra As CLS_gMaestraInfo, ByVal DT As DataTable, ByVal FilePath As String) As System.Data.DataRow
        Dim row As System.Data.DataRow = DT.NewRow
        Dim filename As String = New FileInfo(FilePath).Name
        Dim invoiceYear As Integer
        Dim mes As String = ""
        Dim FTipo As New CLS_GeneralConfigInfo
        Dim DTest As New CLS_GeneralConfigDAL
        Try
            ' The configuration is read once per record, not once per file.
            FTipo = DTest.GetEntityObjects
            ' If no configuration is found, the year stays 0 and the month stays empty.
            If FTipo IsNot Nothing Then
                'Si es igual a Fecha de timbrado buscamos los datos del combo
                If FTipo.TipoFecha = "Fecha de Timbrado" Then
                    invoiceYear = Year(gMaestra.FechaTimbrado)
                    mes = MesEsp(Month(gMaestra.FechaTimbrado))
                Else
                    invoiceYear = Year(gMaestra.FechaFacturacion)
                    mes = MesEsp(Month(gMaestra.FechaFacturacion))
                End If
            End If

            'Se genera un select para busca el registro en la tabla de gMaestra y ver si ya existe o hay que actualizarlo
            'Se compara el RFC del emisor y el RFC del receptor con la del conatributivo que se esta usando para importar

            With gMaestra
                row("FechaFacturacion") = .FechaFacturacion
                row("FechaTimbrado") = .FechaTimbrado
                ' The validity flag becomes "1" or "0". Import later writes 2 for rejected
                ' vouchers.
                row("IsValid") = IIf(.IsValid, "1", "0")
                row("Origen") = .Origen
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
                row("TipoComprobante") = .TipoComprobante.ToLower
                row("ResultMessage") = ""
                row("FileName") = filename
                row("IdBitacora") = ""
                row("Anio") = invoiceYear
                row("Mes") = mes
                row("Moneda") = .Moneda
                row("TipoCambio") = .TipoDeCambio
                ' The column default stays DBNull unless the branch lookup set it, in which case
                ' every new row gets the selected branch number.
                row("Sucursal") = If(IsDBNull(DT.Columns("Sucursal").DefaultValue), "", DT.Columns("Sucursal").DefaultValue) 'Sucursal elegida en el combo (valor por omisión de la columna)
                row("Version") = .Version
                row("FormaDePago") = .FormaDePago
                row("MetodoDePago") = .MetodoDePago
                row("TipoNomina") = .TipoNomina
                row("ClaveNomina") = .ClaveNomina
                row("PeriocidadPago") = .PeriodicidadPago
                row("Cancelado") = .Cancelado

                'Las observaciones se capturan y se pasan en la creacion del objeto
                row("Observacion1") = .Observaciones1
                row("Observacion2") = .Observaciones2
                row("Observacion3") = .Observaciones3
                row("Observacion4") = .Observaciones4
                row("Observacion5") = .Observaciones5
                row("Observacion6") = .Observaciones6
                row("Observacion7") = .Observaciones7
                row("Observacion8") = .Observaciones8
                row("Observacion9") = .Observaciones9
                row("Observacion10") = .Observaciones10

                'Las extras numericas se capturan y se pasan en la creacion del objeto
                row("ExtraNumerico1") = .ExtraNumerico1
                row("ExtraNumerico2") = .ExtraNumerico2
                row("ExtraNumerico3") = .ExtraNumerico3
                row("ExtraNumerico4") = .ExtraNumerico4
                row("ExtraNumerico5") = .ExtraNumerico5
                row("ExtraNumerico6") = .ExtraNumerico6
                row("ExtraNumerico7") = .ExtraNumerico7
                row("ExtraNumerico8") = .ExtraNumerico8
                row("ExtraNumerico9") = .ExtraNumerico9
                row("ExtraNumerico10") = .ExtraNumerico10
            End With

            Return row
        Catch ex As Exception
            MessageBox.Show(String.Format("CargaSourceTable: {0}", ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information))
        End Try
    End Function
    ''' <summary>
    ''' Turns a grid row back into an unsaved master object. It normalizes the source spelling,
    ''' applies the payment rules and links an unclassified group. It returns Nothing when the row
    ''' is Nothing.
    ''' </summary>
    Public Shared Function CreategMaestraObject(ByVal Row As DataRow, ByVal CompanyInfo As CLS_CompaniaInfo) As CLS_gMaestraInfo
        Try


            'Se busca el gMaestra y Compara el RFC del emisior con el de la compañia para saber si es proveedor o cliente
            If Not Row Is Nothing Then
                Dim gMaestraInfo As New CLS_gMaestraInfo
                Dim AgrupacionesBAL As New CLS_AgrupacionesBAL
                With gMaestraInfo
                    .FechaTimbrado = Row("FechaTimbrado")
                    .Folio = If(Not Row("Folio") Is System.DBNull.Value, Row("Folio").ToString.Trim, "")
                    .FechaFacturacion = Row("FechaFacturacion")
                    .Iva = Row("Iva")
                    Dim AgrupacionInfo As CLS_AgrupacionesInfo
                    ' Several spellings of each source map to one canonical name. A value matching
                    ' none of them leaves Origen as the new object has it.
                    Select Case Row("Origen").ToString.ToLower

                        Case "cliente", "clientes"
                            .Origen = "Clientes"

                        Case "proveedor", "proveedores"
                            .Origen = "Proveedores"
                        Case "pagos", "pago"
                            .Origen = "Pagos"

                        Case "recibonomina", "recibos de nómina", _
                          "recibo de nómina", "recibosnomina", _
                          "recibos de nomina", "recibo de nomina"
                            .Origen = "Recibos de Nómina"
                    End Select
                    .RazonSocialEmisor = Row("RazonSocialEmisor").ToString.Trim
                    .RazonSocialReceptor = Row("RazonSocialReceptor").ToString.Trim
                    .RFCEmisor = Row("RFCEmisor").ToString.Trim
                    .RFCReceptor = Row("RFCReceptor").ToString.Trim
                    .Serie = If(Not Row("Serie") Is System.DBNull.Value, Row("Serie").ToString, "")
                    .Subtotal = Row("Subtotal")
                    .Total = Row("Total")
                    .uuid = Row("uuid").ToString.ToUpper
                    .XML = Row("XML").ToString
                    .VersionCFDI = Row("Version").ToString
                    .ClaveNomina = Row("ClaveNomina")
                    .TipoNomina = Row("TipoNomina")
                    .TipoComprobante = (Row("TipoComprobante"))
                    .Año = Row("Anio")
                    .Mes = Row("Mes")
                    .Moneda = Row("Moneda").ToString.Trim
                    ' The exchange rate is copied only when the cell reads as a number. Otherwise
                    ' the object keeps its own value.
                    If IsNumeric(Row("TipoCambio")) Then
                        .TipoDeCambio = IIf(IsDBNull(Row("TipoCambio")), 0, Row("TipoCambio"))
                    End If

                    .Informacion = "No se ha validado este documento."
                    ' The order matters. The type is set to "pago" while Origen is still "Pagos",
                    ' before ValidarOrigen may turn it into "Clientes" or "Proveedores". Swapping
                    ' the two lines would skip that typing.
                    .TipoComprobante = ValidarTipoComprobante(.Origen, .TipoComprobante)
                    .Origen = ValidarOrigen(.Origen, CompanyInfo.Rfc, .RFCEmisor, .RFCReceptor)
                    .Cancelado = Row("Cancelado")

                    AgrupacionInfo = AgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, .TipoComprobante)
                    ' This check uses the raw row type, not the normalized one. For example,
                    ' "nomina" with no matching group is looked up again as "egreso", then as
                    ' "ingreso". Any type still without a group falls back to "ingreso". The id is
                    ' left unset only if that also finds nothing.
                    If String.Equals(Trim(Row("TipoComprobante")), "Nomina", StringComparison.OrdinalIgnoreCase) AndAlso AgrupacionInfo Is Nothing Then
                        'Buscamos tambien como egreso en las agrupaciones sin clasificar
                        AgrupacionInfo = AgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, "egreso")
                    End If
                    If AgrupacionInfo Is Nothing Then
                        AgrupacionInfo = AgrupacionesBAL.GetAgrupacionSinClasificar(.Origen, "ingreso")
                    End If

                    If AgrupacionInfo IsNot Nothing Then
                        .AgrupacionId = AgrupacionInfo.Id
                    End If

                    'Valores nuevos para recibos de nomina
                    .FormaDePago = Row("FormaDePago")
                    .MetodoDePago = Row("MetodoDePago")

                    'Las observaciones se capturan y se pasan en la creacion del objeto
                    .Observaciones1 = Row("Observacion1")
                    .Observaciones2 = Row("Observacion2")
                    .Observaciones3 = Row("Observacion3")
                    .Observaciones4 = Row("Observacion4")
                    .Observaciones5 = Row("Observacion5")
                    .Observaciones6 = Row("Observacion6")
                    .Observaciones7 = Row("Observacion7")
                    .Observaciones8 = Row("Observacion8")
                    .Observaciones9 = Row("Observacion9")
                    .Observaciones10 = Row("Observacion10")

                    'Las extras numericas se capturan y se pasan en la creacion del objeto
                    .ExtraNumerico1 = Row("ExtraNumerico1")
                    .ExtraNumerico2 = Row("ExtraNumerico2")
                    .ExtraNumerico3 = Row("ExtraNumerico3")
                    .ExtraNumerico4 = Row("ExtraNumerico4")
                    .ExtraNumerico5 = Row("ExtraNumerico5")
                    .ExtraNumerico6 = Row("ExtraNumerico6")
                    .ExtraNumerico7 = Row("ExtraNumerico7")
                    .ExtraNumerico8 = Row("ExtraNumerico8")
                    .ExtraNumerico9 = Row("ExtraNumerico9")
                    .ExtraNumerico10 = Row("ExtraNumerico10")


                End With
                Return gMaestraInfo
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Maps a month number to its Spanish name. Numbers outside 1 to 12 give an empty string.
    ''' Month() always returns 1 to 12, so cargaSourceTable always gets a name.
    ''' </summary>
    Public Function MesEsp(ByVal Op As Integer) As String

        Dim Mes As String = ""

        Select Case Op

            Case 1
                Mes = "Enero"

            Case 2
                Mes = "Febrero"

            Case 3
                Mes = "Marzo"

            Case 4
                Mes = "Abril"

            Case 5
                Mes = "Mayo"

            Case 6
                Mes = "Junio"

            Case 7
                Mes = "Julio"

            Case 8
                Mes = "Agosto"

            Case 9
                Mes = "Septiembre"

            Case 10
                Mes = "Octubre"

            Case 11
                Mes = "Noviembre"

            Case 12
                Mes = "Diciembre"
        End Select

        Return Mes

    End Function
    ''' <summary>
    ''' Moves a rejected voucher's file from the processed folder to the error folder. Both folders
    ''' get a month subfolder named with an underscore, the four-digit year and the two-digit month
    ''' of the current time.
    ''' </summary>
    Public Sub MoverArchivoExcepcion(ByVal ProcessedPath As String, ByVal ErrorPath As String, ByVal FileName As String)
        'preparamos la ruta donde se movera el archivo, agregando la carpeta del año y mes.

        ProcessedPath &= String.Format("\{0}", Format(Now, "_yyyyMM"))
        ErrorPath &= String.Format("\{0}", Format(Now, "_yyyyMM"))

        ' Only the error month folder is created. The processed one is only read, and a missing
        ' processed file means nothing is moved.
        If Not Directory.Exists(ErrorPath) Then
            Directory.CreateDirectory(ErrorPath)
        End If

        Dim ProcessedFullPath As String = Path.Combine(ProcessedPath, FileName)
        Dim ErrorFullPath As String = Path.Combine(ErrorPath, FileName)

        ' File.Move fails when the target exists, so an older copy in the error folder is deleted
        ' first. This happens only when there is a processed file to replace it.
        If File.Exists(ErrorFullPath) AndAlso File.Exists(ProcessedFullPath) Then File.Delete(ErrorFullPath)

        If File.Exists(ProcessedFullPath) Then File.Move(ProcessedFullPath, ErrorFullPath)

    End Sub
#End Region

    ''' <summary>
    ''' Same folder dialog as the shared handler, for the received-vouchers folder editor.
    ''' </summary>
    Private Sub ImportXMLRecibidasEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibidasEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Same folder dialog, for the payroll receipts folder editor.
    ''' </summary>
    Private Sub ImportXMLRecibosEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibosEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
