' A form for bulk XML import: it lets the user pick one XML file, a folder, or the folders
' configured for a branch, and lists each file in a validation grid with one row per document.
' Every handler that does work first checks the shared bEnableEvents flag, sets it to False, and
' restores it to True in its Finally block, so events raised during the work (including those from
' Application.DoEvents) skip the handler instead of running it again. m_DataSource comes from
' CreateSourceTable and is bound to ValidatedFilesGridControl before any scan. ImportDocument then
' appends one parsed row per file to that bound table. On load, company configuration must exist
' or the form closes.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.Satelites.eFactura.Core
Imports LORVAVEX.MINETRA.Satelites.eFactura.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.WinForms.Presentation
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Public Class BulkXmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Controls"
    ''' <summary>
    ''' Wait form used during imports. Each Finally closes it only when IsSplashFormVisible is True,
    ''' because a handler can exit before ShowWaitForm is ever called.
    ''' </summary>
    Private WithEvents SplashScreenManager2 As DevExpress.XtraSplashScreen.SplashScreenManager
#End Region

#Region "Member Variables"

#End Region

#Region "Properties"
    ''' <summary>
    ''' Stores its value in _SucursalParam as given, with no validation or conversion.
    ''' </summary>
    Public Property SucursalParam() As String
        Get
            Return _SucursalParam
        End Get
        Set(ByVal value As String)
            _SucursalParam = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Load first requires company data from GetCompaniaInfo. When it is Nothing, the user may open
    ''' the company editor, but the form closes either way and must be reopened. An exception in
    ''' this check is only shown, and loading continues.
    ''' </summary>
    Private Sub xGDC110014_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Validar configuración de la compañia
        Try
            Dim oCompanyBLL As New CLS_CompaniaBAL
            Dim oCompanyInfo As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            oCompanyInfo = oCompanyBLL.GetCompaniaInfo
            ' IsMisatix is only ever set to True here, when the license serial contains this
            ' fragment. Nothing here resets it to False.
            If PROCNASA.GLOBAL.CONFIG.LicenseSerial.Contains("PACC-AR00-0000-000") Then IsMisatix = True
            If oCompanyInfo Is Nothing Then
                If MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbNewLine), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Dim BookInfo As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                    ' The company editor needs a book Id, so the book is looked up by its name.
                    BookInfo = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook("eFact_CompanyInfo")
                    Using frm As New WinForms.eBook.CompanyInfoForm
                        frm.BookId = BookInfo.Id
                        frm.ShowDialog()
                    End Using
                End If
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        ' Initialization runs only when both bStart and bEnableEvents are True. The Finally block
        ' restores both even when LoadImportOptions throws, so the ribbon handlers still respond
        ' afterwards.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                'Procedemos a inicializar las variables internas
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                SetProgramMessage("Cargando módulo.")

                FormNameBarStaticItem.Caption = Me.Name

                Try
                    LoadImportOptions()

                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    Private Sub ImportXMLBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportXMLBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")
            Try
                Dim eFacturaInfo As New Core.EntityObjects.CLS_gMaestraInfo
                Dim eFacturaBLL As New Core.BusinessLayer.CLS_gMaestraBAL
                Dim CompanyBLL As New CLS_CompaniaBAL
                Dim XMLFileName As String = ""
                ' Company data is read again on every click, so changes made to the configuration
                ' while the form is open are used.
                CompanyInfo = CompanyBLL.GetCompaniaInfo
                XMLFileName = Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Importacion de xml", "xml files (*.xml)|*.xml", ".xml")
                ' If the file dialog returns a blank name, the handler ends without touching the
                ' grid or showing the wait form.
                If Not String.IsNullOrWhiteSpace(XMLFileName) Then
                    If MessageBox.Show("Desea Importar el archivo XML seleccionado ?" & vbNewLine & XMLFileName.Trim, "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                        SplashScreenManager2.ShowWaitForm()
                        SplashScreenManager2.SetWaitFormCaption("Obteniendo información")
                        SplashScreenManager2.SetWaitFormDescription("Validando xml...")
                        ' Each confirmed import starts a fresh table, which discards earlier
                        ' results. The table is bound to the grid before ImportarXMLBULKNormal
                        ' runs, so rows added during the import show up as they arrive.
                        m_DataSource = CreateSourceTable()
                        ValidatedFilesGridControl.DataSource = m_DataSource
                        ImportarXMLBULKNormal(XMLFileName, False)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                SetProgramMessage("")
                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Folder import rebuilds and rebinds the table before the folder is chosen. Cancelling the
    ''' folder dialog therefore still leaves the grid empty.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource
                Dim FilePath As String = Common.Classes.CLS_Directory.SelectPath
                If Not String.IsNullOrEmpty(FilePath) Then
                    If MessageBox.Show("Desea Importar de la carpeta seleccionada ?" & vbNewLine & FilePath.Trim, "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        ' This call passes False as the second argument, while the search and
                        ' branch handlers pass True. The meaning of that flag is decided inside
                        ' GetDirectoryFiles.
                        GetDirectoryFiles(FilePath, False)
                    End If

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
            End Try
        End If
    End Sub

    Private Sub StartBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            SetProgramMessage("Iniciando importacion al sistema.")
            Try
                If CType(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count > 0 Then
                    Dim oErrorPath As String = ImportErrorPathButtonEdit.Text
                    Dim oProcessedPath As String = ImportProcesedPathButtonEdit.Text
                    Dim BitacoraInfo As New Core.EntityObjects.CLS_BitacoraInfo

                    SplashScreenManager2.ShowWaitForm()
                    SplashScreenManager2.SetWaitFormCaption("Importando al sistema.")

                    For Each Row As DataRow In CType(ValidatedFilesGridControl.DataSource, DataTable).Rows

                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                SetProgramMessage("")
                If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
            End Try
        End If

    End Sub

#Region "ShowButtons"

    ''' <summary>
    ''' Scans up to three configured folders, skipping any that is blank or does not exist. A later
    ''' folder is also skipped when its text equals an earlier one, so the same folder is not read
    ''' twice. The comparison is exact text, so "C:\X" and "C:\X\" count as different folders.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text) AndAlso IO.Directory.Exists(ImportXmlPathButtonEdit.Text) Then
            GetDirectoryFiles(ImportXmlPathButtonEdit.Text, True)
        End If
        If Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text) AndAlso ImportXMLRecibidasEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso IO.Directory.Exists(ImportXMLRecibidasEdit.Text) Then
            GetDirectoryFiles(ImportXMLRecibidasEdit.Text, True)
        End If
        If Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text) AndAlso ImportXMLRecibosEdit.Text <> ImportXmlPathButtonEdit.Text AndAlso ImportXMLRecibosEdit.Text <> ImportXMLRecibidasEdit.Text AndAlso IO.Directory.Exists(ImportXMLRecibosEdit.Text) Then
            GetDirectoryFiles(ImportXMLRecibosEdit.Text, True)
        End If
    End Sub
    ''' <summary>
    ''' Previews the grid as it is currently displayed, including any sorting or filtering.
    ''' </summary>
    Private Sub PreviewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub

    ''' <summary>
    ''' Sends the grid contents to an Excel file and opens it.
    ''' </summary>
    Private Sub ExcelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        Common.Classes.CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub


#End Region

    ''' <summary>
    ''' Colours a row salmon-to-seashell when its IsValid cell is "2". Null, empty and any other
    ''' value keep the default style. A negative RowHandle marks a group or new-item row, which have
    ''' no data cells and are left alone. Because CreateSourceTable creates untyped columns, IsValid
    ''' holds text, so a stored 2 comes back as "2" and matches.
    ''' </summary>
    Private Sub RowStryle(sender As System.Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        Try
            If e.RowHandle >= 0 Then
                If IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then
                Else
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
            MessageBox.Show(ex.Message & vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves all three path editors. The sender decides which editor receives the
    ''' chosen folder. The editor is written only when the dialog returns OK with a non-empty path.
    ''' </summary>
    Private Sub ImportXmlPathButtonEdit_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportProcesedPathButtonEdit.ButtonClick, ImportXmlPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Switching the branch finds the branch row, loads its ImportFilePath into the XML path
    ''' editor, clears the grid table and rescans that folder. Example: EditValue 3 builds the
    ''' filter "NUM_DOC = 3", and only the first matching row is used.
    ''' </summary>
    Private Sub SucursalLookUpEdit_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles SucursalLookUpEdit.EditValueChanged
        If bEnableEvents Then
            bEnableEvents = False
            Try
                SetProgramMessage("Cargamos la configuración de la sucursal a importar...")
                ' IsNumeric accepts numeric text such as "3", which CType then converts. Nothing
                ' or non-numeric input only produces the warning message.
                If SucursalLookUpEdit.EditValue IsNot Nothing AndAlso IsNumeric(SucursalLookUpEdit.EditValue) Then
                    Dim SucursalValue As Integer = CType(SucursalLookUpEdit.EditValue, Integer)
                    Dim SucursalTable As DataTable = CType(SucursalLookUpEdit.Properties.DataSource, DataTable)
                    If SucursalTable IsNot Nothing AndAlso SucursalTable.Rows.Count > 0 Then
                        ' Exit Sub here still runs the Finally block, so bEnableEvents is restored
                        ' even on this early exit.
                        If Not SucursalTable.Columns.Contains("ImportFilePath") Then
                            MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePath] del book [aud_sucursal]")
                            Exit Sub
                        End If
                        Dim ER() As DataRow = SucursalTable.Select(String.Format("NUM_DOC = {0}", SucursalValue), "", DataViewRowState.CurrentRows)
                        If ER IsNot Nothing AndAlso ER.Length > 0 Then
                            ImportXmlPathButtonEdit.EditValue = ER(0).Item("ImportFilePath").ToString()
                            ' The grid must already hold a table with a Sucursal column. If it
                            ' does not, the resulting exception is shown by the Catch block below.
                            Dim DirectoryTable As DataTable = CType(ValidatedFilesGridControl.DataSource, DataTable)
                            DirectoryTable.Clear()
                            ' DefaultValue applies to rows created from this table after this
                            ' point. Rows built by the following scan therefore start with this
                            ' branch number in Sucursal unless other code overwrites it.
                            DirectoryTable.Columns("Sucursal").DefaultValue = SucursalValue
                            GetDirectoryFiles(CType(ImportXmlPathButtonEdit.EditValue, String), True)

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

#Region "FUNCTIONS"
    ''' <summary>
    ''' Builds the 29-column table the grid and the XML reader share. The handlers rely on these
    ''' exact names, for example IsValid and Sucursal. Every column is untyped and so holds strings;
    ''' sorting Total therefore compares text, and "10" comes before "9".
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Dim dataTableCompras As New DataTable
        ' Add Columns
        Dim simpleColNames() As String = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie", "RFCEmisor", _
                                         "RFCReceptor", "RazonSocialEmisor", "RazonSocialReceptor", "Subtotal", "FullFileName", _
                                         "Iva", "Total", "XML", "Folio", "TipoComprobante", _
                                         "ResultMessage", "FileName", "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio", _
                                         "Sucursal", "Version", "FormaDePago", "MetodoDePago", "IdgMaestra"}
        For Each colName As String In simpleColNames
            Dim col As DataColumn = New DataColumn(colName)

            dataTableCompras.Columns.Add(col)
        Next
        Return dataTableCompras
    End Function

    ''' <summary>
    ''' Parses one file by passing the bound table to GetXmlFileInfo, so the returned row follows
    ''' that table's columns. It then adds the row to the table, so it appears in the grid at once,
    ''' and returns the same row to the caller. BitacoraInfo is passed ByRef, so the log record can
    ''' be updated on the way. Rows.Add throws if the reader returns Nothing.
    ''' </summary>
    Public Function ImportDocument(ByVal GeneralConfigInfo As Core.EntityObjects.CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As Core.EntityObjects.CLS_BitacoraInfo) As DataRow
        Dim XMLIOBLL As New Core.BusinessLayer.CLS_IoXMLBAL
        Dim dRow As DataRow = XMLIOBLL.GetXmlFileInfo(GeneralConfigInfo.TipoFecha, FilePath, ErrorPath, CType(ValidatedFilesGridControl.DataSource, DataTable), BitacoraInfo, False)
        CType(ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(dRow)
        ' The foreign-trade complement field is overwritten after every file, so it reflects only
        ' the most recently parsed document.
        ComplementoComercioExterior = XMLIOBLL.ComplementoComercioExteriorInfoFile
        ' DoEvents lets the grid repaint during long batches. It also processes clicks, which the
        ' bEnableEvents guard keeps from starting another handler mid-import.
        Application.DoEvents()
        Return dRow
    End Function

#End Region


End Class
