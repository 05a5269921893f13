' Imports XML invoice files into the grid bound to m_DataSource, either one file at a time or a
' whole folder, and refreshes that grid's import settings from the general configuration. A
' single-file import first switches the active project, then rebuilds the company info and the
' shared book datasets, then reads the file into a grid row and passes that row to
' ImportComprobante. The project is the selected branch, or else each configured company whose RFC
' matches the file's emitter or receiver. Folder import and search run on threads started through
' CallBack.RunMethod. Every handler shares the bEnableEvents flag so that only one ribbon action
' runs at a time.
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Multiempresa
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports System.IO
Imports System.Threading
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports System.Xml
Imports DevExpress.XtraSplashScreen

Partial Public Class ComprobanteImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


#Region "Declarations"

#End Region

#Region "ImportXML"


    ''' <summary>
    ''' Imports one chosen XML file. Every early exit, such as a cancelled dialog, a declined
    ''' confirmation or an exception, goes through the Finally block, which restores the flag,
    ''' cursor, status text and wait form.
    ''' </summary>
    Private Sub ImportXMLBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ImportXMLBarButtonItem.ItemClick
        ' Clears bEnableEvents before doing any work, so clicks that arrive while the dialogs or
        ' the import are busy do nothing until the Finally block sets it back.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            SetProgramMessage("Iniciando proceso de importacion.")
            Dim _result As Integer
            Try

                ' An empty or whitespace path means the dialog was cancelled, and Exit Try jumps
                ' straight to Finally without touching the grid.
                Dim FilePath As String = Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Importacion de xml", "xml files (*.xml)|*.xml", ".xml")
                If String.IsNullOrWhiteSpace(FilePath) Then Exit Try

                Dim ReturnValue As DialogResult = MessageBox.Show("Desea Importar el archivo XML seleccionado ?" & vbNewLine & FilePath.Trim, "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If ReturnValue <> DialogResult.Yes Then Exit Try

                ' The wait form is shown only after the user confirms, so Finally checks
                ' IsSplashFormVisible before closing it.
                SplashScreenManager2.ShowWaitForm()
                SplashScreenManager2.SetWaitFormCaption("Obteniendo información")
                SplashScreenManager2.SetWaitFormDescription("Validando xml...")


                ' A fresh table replaces the grid source, so the grid lists only the rows added by
                ' this import.
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource
                Dim ErrorPath As String = ImportErrorPathButtonEdit.Text
                Dim ProcesedPath As String = ImportProcesedPathButtonEdit.Text
                ' _result starts at 1 and is handed to ImportComprobante for each imported row.
                _result = 1

                ' Configuracion de la clase que contiene el proyecto - info
                If SucursalLookUpEdit.EditValue > 0 Then
                    ' A failed project switch is raised as an exception, which the Catch below
                    ' shows to the user, so nothing is imported for that project.
                    If Not SwitchToProject(SucursalLookUpEdit.EditValue) Then Throw New Exception(String.Format("No se pudo cambiar al proyecto {0}", SucursalLookUpEdit.EditValue))
                    Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                    Dim generalmaestrainfo As New CLS_gMaestraInfo
                    Dim generalmaestraBal As New CLS_gMaestraBAL
                    Dim ClassDal As New CLS_gMaestraDAL
                    Dim _CompaniaBAL As New CLS_CompaniaBAL
                    ' The BAL objects are created after SwitchToProject, so CompanyInfo and the
                    ' ConnectionString used for every dataset below are read once the project has
                    ' changed.
                    CompanyInfo = _CompaniaBAL.GetCompaniaInfo

                    ' The condition 1 > 2 is never true, so if it acts as a row filter each
                    ' dataset opens with no rows.
                    ClientsDataset = New CLS_BookDataset("eClient", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                    SuppliersDataset = New CLS_BookDataset("eClient", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                    TrabajadorDataset = New CLS_BookDataset("eEmployee", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                    ProductDataset = New CLS_BookDataset("eProduct", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                    SupplierProductDataset = New CLS_BookDataset("eProductSupplier", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                    TrabajadorProductDataset = New CLS_BookDataset("eProductTrabajador", "1 > 2", Nothing, generalmaestraBal.ConnectionString)

                    ' With a branch selected, only that project receives the file, and Exit Try
                    ' skips the RFC matching below.
                    Dim drComprobante As DataRow = GetRowDocument(generalConfigInfo, FilePath, ErrorPath, BitacoraInfo)
                    ImportComprobante(drComprobante, _result, BitacoraInfo, ProcesedPath, ErrorPath)
                    Exit Try
                End If

                ' Counts the companies that matched, so the user can be told when neither RFC is
                ' configured.
                Dim _addpay = 0
                Dim xmlstring As String = OrganizeFiles.ReadTextFile(FilePath)
                If Not String.IsNullOrEmpty(xmlstring) Then
                    Dim xmldoc As New XmlDocument
                    xmldoc.LoadXml(xmlstring)
                    ' The RFCs are read from the lowercase "rfc" attribute of the Receptor and
                    ' Emisor nodes. If either one is empty, no company is matched and no message
                    ' is shown.
                    Dim rfcreceptor = OrganizeFiles.GetAttributeFromNode(xmldoc, "Receptor", "rfc")
                    Dim rfcemisor = OrganizeFiles.GetAttributeFromNode(xmldoc, "Emisor", "rfc")
                    SetProgramMessage("Obteniendo información de la empresa")
                    If Not String.IsNullOrEmpty(rfcreceptor) AndAlso Not String.IsNullOrEmpty(rfcemisor) Then
                        ' Every configured company is checked, and each match repeats the full
                        ' switch and import. If the emitter and the receiver are both configured
                        ' companies, the file is imported twice, _addpay ends at 2 and the grid
                        ' gets two rows.
                        For Each _empresa As CLS_gConfigMultiempresa_Info In EmpresasProjectsConfig
                            If _empresa.RFC = rfcreceptor OrElse _empresa.RFC = rfcemisor Then
                                ' Configuracion de la clase que contiene el proyecto - info
                                If Not SwitchToProject(_empresa.IdProject) Then Throw New Exception(String.Format("No se pudo cambiar al proyecto {0}", _empresa.IdProject))
                                Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                                Dim generalmaestrainfo As New CLS_gMaestraInfo
                                Dim generalmaestraBal As New CLS_gMaestraBAL
                                Dim ClassDal As New CLS_gMaestraDAL
                                Dim _CompaniaBAL As New CLS_CompaniaBAL
                                CompanyInfo = _CompaniaBAL.GetCompaniaInfo
                                ClientsDataset = New CLS_BookDataset("eClient", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                                SuppliersDataset = New CLS_BookDataset("eClient", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                                TrabajadorDataset = New CLS_BookDataset("eEmployee", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                                ProductDataset = New CLS_BookDataset("eProduct", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                                SupplierProductDataset = New CLS_BookDataset("eProductSupplier", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                                TrabajadorProductDataset = New CLS_BookDataset("eProductTrabajador", "1 > 2", Nothing, generalmaestraBal.ConnectionString)
                                ' Uses ImportDocument, which adds the row to the grid table and
                                ' captures the foreign-trade complement before the row is
                                ' imported.
                                Dim drComprobante = ImportDocument(generalConfigInfo, FilePath, ErrorPath, BitacoraInfo)
                                ImportComprobante(drComprobante, _result, BitacoraInfo, ProcesedPath, ErrorPath)
                                _addpay += 1
                            End If
                        Next
                        ' The message appears only when both RFCs were present but no configured
                        ' company matched either one.
                        If _addpay <= 0 Then
                            MessageBox.Show("El RFC Emisor/Receptor no esta configurado", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If


            Catch ex As Exception
                ' An exception raised inside the loop stops the remaining companies, and any rows
                ' imported before it stay in the grid.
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
    ''' Imports every XML file in a chosen folder on a worker thread, using the branch and the date
    ''' range read from the form on the UI thread.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick

        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Dim bThreadStarted As Boolean = False


            Try

                ' The grid is reset before the folder dialog opens, so cancelling still leaves the
                ' grid empty.
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource

                Dim filepath As String = CLS_Directory.SelectPath
                If String.IsNullOrEmpty(filepath) Then Exit Try
                Dim ReturnValue As DialogResult = MessageBox.Show("Desea Importar de la carpeta seleccionada ?" & vbNewLine & filepath.Trim, "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If ReturnValue = DialogResult.Yes Then
                    ' Fsucursal is 0 and SucursalText is empty when no branch is selected. Both
                    ' are captured as locals so the thread does not read the controls.
                    Dim Fsucursal As Integer = IIf(SucursalLookUpEdit.EditValue > 0, CInt(SucursalLookUpEdit.EditValue), 0)
                    Dim SucursalText As String = IIf(Not String.IsNullOrEmpty(SucursalLookUpEdit.Text), SucursalLookUpEdit.Text, String.Empty)
                    Dim ProcesedPath As String = ImportProcesedPathButtonEdit.Text
                    Dim ErrorPath As String = ImportErrorPathButtonEdit.Text


                    ' Finicio keeps Date's default value (MinValue) when the start edit is empty.
                    ' Ffin falls back to the current time. Parsing goes through Date.Parse, so it
                    ' follows the current culture.
                    Dim Finicio As Date = Nothing
                    Dim Ffin As Date = Date.Now
                    If Not String.IsNullOrEmpty(FiniTextEdit.Text) Then Finicio = Date.Parse(FiniTextEdit.EditValue)
                    If Not String.IsNullOrEmpty(FfinTextEdit.Text) Then Ffin = Date.Parse(FfinTextEdit.EditValue)

                    ' The Finally below runs as soon as the thread is handed to CallBack, not when
                    ' the import ends, so the cursor is reset while the folder is still being
                    ' processed. bEnableEvents stays false until the thread finishes.
                    CallBack.RunMethod(New System.Threading.Thread(Sub()
                                                                       Try
                                                                           Dim ImportXMLBAL As New CLS_IoXMLBAL With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.CONN_STRING_BOOK}
                                                                           ' The grid's DataSource table is handed to the BAL
                                                                           ' together with the processed and error folders, so
                                                                           ' the results are written into the table shown on
                                                                           ' screen.
                                                                           ImportXMLBAL.ProcesaVariosDocumentosLibremete(generalConfigInfo, filepath, ProcesedPath, ErrorPath, ValidatedFilesGridControl.DataSource, Fsucursal, SucursalText, ProgramName, Finicio, Ffin)
                                                                           SetProgramMessage("")
                                                                           MsgBox("Proceso Terminado", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Informacion")
                                                                       Finally
                                                                           ' The flag is restored here, inside the thread, even
                                                                           ' when the folder import throws, because this
                                                                           ' Finally runs whether or not the import succeeds.
                                                                           bEnableEvents = True
                                                                       End Try
                                                                   End Sub))
                    ' Marks that the thread now owns bEnableEvents. The outer Finally therefore
                    ' leaves the flag for the thread to restore.
                    bThreadStarted = True

                End If


            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' The flag is reset here only when no thread was started: the dialog was
                ' cancelled, the user declined, or an exception was raised before RunMethod.
                If Not bThreadStarted Then bEnableEvents = True
                Me.Cursor = Cursors.Default
                If SplashScreenManager2.IsSplashFormVisible Then
                    SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Starts SearchProcess on a worker thread, provided at least one of the three XML path edits
    ''' holds a path.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Dim Fsucursal As Integer = IIf(SucursalLookUpEdit.EditValue > 0, CInt(SucursalLookUpEdit.EditValue), 0)
                Dim SucursalText As String = IIf(Not String.IsNullOrEmpty(SucursalLookUpEdit.Text), SucursalLookUpEdit.Text, String.Empty)
                Dim ProcesedPath As String = ImportProcesedPathButtonEdit.Text
                Dim ErrorPath As String = ImportErrorPathButtonEdit.Text


                Dim Finicio As Date = Nothing
                Dim Ffin As Date = Date.Now
                ' Same date rules as the folder import: the start defaults to MinValue and the end
                ' defaults to the current time.
                If Not String.IsNullOrEmpty(FiniTextEdit.Text) Then Finicio = Date.Parse(FiniTextEdit.EditValue)
                If Not String.IsNullOrEmpty(FfinTextEdit.Text) Then Ffin = Date.Parse(FfinTextEdit.EditValue)

                If Not String.IsNullOrEmpty(ImportXmlPathButtonEdit.Text) OrElse Not String.IsNullOrEmpty(ImportXMLRecibidasEdit.Text) OrElse Not String.IsNullOrEmpty(ImportXMLRecibosEdit.Text) Then
                    ' Runs only when one or more path edits is non-empty. With all three empty,
                    ' nothing happens and Finally just restores the flag.
                    CallBack.RunMethod(New System.Threading.Thread(AddressOf SearchProcess))
                End If


            Catch ex As Exception
                ' IsAutomatic suppresses the message box, so in automatic runs errors here are
                ' dropped silently.
                If Not IsAutomatic Then MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' The flag is restored as soon as the thread has been handed off, not when
                ' SearchProcess ends.
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' bOwner records whether this call took bEnableEvents. Finally restores the flag and cursor
    ''' only in that case, so a click that was ignored cannot release the flag held by another
    ''' running action.
    ''' </summary>
    Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick

        Dim bOwner As Boolean = False
        Try

            If bEnableEvents Then
                bEnableEvents = False
                bOwner = True
                Me.Cursor = Cursors.WaitCursor
                ValidatedFilesGridControl.ShowPrintPreview()

            End If


        Catch ex As Exception
        Finally
            If bOwner Then
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same ownership pattern as the preview handler. Unlike that handler, export errors are shown
    ''' to the user.
    ''' </summary>
    Private Sub ExcelBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick

        Dim bOwner As Boolean = False
        Try

            If bEnableEvents Then
                bEnableEvents = False
                bOwner = True
                Me.Cursor = Cursors.WaitCursor
                Common.Classes.CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If bOwner Then
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Paints a Salmon-to-SeaShell background on grid rows whose IsValid cell holds "2". Negative
    ''' row handles are skipped, and DBNull cells are skipped before the cell is read as a string.
    ''' </summary>
    Private Sub RowStryle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        If Not IsAutomatic Then
            Try

                If e.RowHandle >= 0 Then
                    If Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then
                        Dim val As String = ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))

                        If Not String.IsNullOrEmpty(val) AndAlso val = "2" Then
                            e.Appearance.BackColor = System.Drawing.Color.Salmon
                            e.Appearance.BackColor2 = System.Drawing.Color.SeaShell
                        End If

                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' One handler serves the processed, source XML and error path edits. Casting the sender writes
    ''' the chosen folder into whichever edit was clicked, and only when the dialog returns OK with
    ''' a non-empty path.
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
    ''' Gets the generic multi-company log subset, creating it if needed, and opens it by its Id
    ''' with an empty parameter table.
    ''' </summary>
    Private Sub ReporteBitacoraBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ReporteBitacoraBarButtonItem.ItemClick
        Try

            Dim Bal As New CLS_BitacoraMultiempresa_BAL
            Dim sbstinfo As CLS_SubsetInfo = Bal.GetOrCreateSubsetGenericBitacoraMultiempresa

            Dim CLS As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            Dim Subset As New LORVAVEX.MINETRA.WinForms.eBOOK.CLS_Subset
            Subset.PerformSubSet(sbstinfo.Id, New Hashtable, True)

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "DocInfo"

#Region "CreateTable"

    ''' <summary>
    ''' Builds the grid's table with 29 columns, each created by name only and so typed as String.
    ''' RowStryle reads the IsValid column by name, so renaming it breaks the row colouring.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable

        Dim tbl As New DataTable

        Dim columns = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie", "RFCEmisor",
        "RFCReceptor", "RazonSocialEmisor", "RazonSocialReceptor", "Subtotal", "FullFileName", "Iva", "Total", "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName", "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio", "Sucursal", "Version", "FormaDePago", "MetodoDePago", "IdgMaestra"}
        For Each value In columns
            Dim col = New DataColumn(value)
            tbl.Columns.Add(col)
        Next

        Return tbl

    End Function

#End Region

    ''' <summary>
    ''' Reads one XML file into a new row and appends it to the grid's current table. BitacoraInfo
    ''' is passed ByRef and forwarded to GetXmlFileInfo, so the caller's variable reflects whatever
    ''' that call leaves in it.
    ''' </summary>
    Public Function ImportDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataRow
        Dim ImportXMLBAL As New CLS_IoXMLBAL With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.CONN_STRING_BOOK}
        Dim NewRow As DataRow
        ' The grid's table is passed in, so GetXmlFileInfo can build the row from the same
        ' 29-column schema. If the DataSource is not a DataTable, TryCast yields Nothing and the
        ' Rows.Add call below fails.
        NewRow = ImportXMLBAL.GetXmlFileInfo(GeneralConfigInfo.TipoFecha, FilePath, ErrorPath, TryCast(ValidatedFilesGridControl.DataSource, DataTable), BitacoraInfo, False)
        TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(NewRow)
        ' Keeps the foreign-trade complement that the BAL read from this file on the form, so it
        ' is set before the caller passes the row to ImportComprobante.
        ComplementoComercioExterior = ImportXMLBAL.ComplementoComercioExteriorInfoFile
        ' DoEvents lets the grid repaint the new row while the wait form is still open.
        Application.DoEvents()
        Return NewRow
    End Function


#End Region

#End Region

#Region "Load Data"

    ''' <summary>
    ''' Loads the general configuration and fills the path edits, the auto-import check boxes and
    ''' the date range from it. It also sets generalConfigInfo, which the import handlers pass to
    ''' the BAL.
    ''' </summary>
    Private Sub LoadImportOptions()

        generalConfigBAL = New CLS_GeneralConfigBAL
        generalConfigInfo = generalConfigBAL.GetGeneralConfig()

        m_DataSource = CreateSourceTable()

        ValidatedFilesGridControl.DataSource = m_DataSource

        With generalConfigInfo
            ' Missing error and processed folders are created before the import needs them. These
            ' calls have no Try, so a failure here propagates to the caller of LoadImportOptions.
            If Not Directory.Exists(.ImportErrorPath) Then Directory.CreateDirectory(.ImportErrorPath)
            If Not Directory.Exists(.ImportProcesedPath) Then Directory.CreateDirectory(.ImportProcesedPath)

            ImportErrorPathButtonEdit.Text = .ImportErrorPath
            ImportProcesedPathButtonEdit.Text = .ImportProcesedPath

        End With

        With generalConfigInfo

            ' IIf evaluates both branches before choosing one. Each DBNull setting becomes False,
            ' so an unset option shows unchecked.
            ClienteCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportClient), .AutoImportClient, False)
            ProveedorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportSupplier), .AutoImportSupplier, False)
            TrabajadorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportTrabajador), .AutoImportTrabajador, False)
            ProductoCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportProducts), .AutoImportProducts, False)
            ProdProveedorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportSupplierProducts), .AutoImportSupplierProducts, False)
            ProdTrabajadorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportTrabajadorProducts), .AutoImportTrabajadorProducts, False)
            ChkEValidaEstatusSAT.Checked = IIf(Not IsDBNull(.ValidarEstatusSAT), .ValidarEstatusSAT, False)

        End With

        RibbonPageGroup2.Visible = True

        With generalConfigInfo
            Try
                ' ImportXmlPath holds up to three comma-separated folders, and they are assigned
                ' in order. With only two entries, the third index throws, the empty Catch
                ' swallows the error, and the third edit keeps its previous text while the first
                ' two are already set.
                ImportXmlPathButtonEdit.Text = generalConfigInfo.ImportXmlPath.Split(",")(0)
                ImportXMLRecibidasEdit.Text = generalConfigInfo.ImportXmlPath.Split(",")(1)
                ImportXMLRecibosEdit.Text = generalConfigInfo.ImportXmlPath.Split(",")(2)
            Catch
            End Try

            ' With PastDays = 7, the range runs from seven days before now to one day before now.
            ' With PastDays at 0 or below, the date edits are left as they are.
            If PastDays > 0 Then
                FiniTextEdit.EditValue = Date.Now.AddDays(-PastDays)
                FfinTextEdit.EditValue = Date.Now.AddDays(-1)
            End If
        End With

    End Sub

#End Region

End Class
