' Imports electronic invoices (comprobantes) from two database views into the local master and
' comprobante tables, and shows one grid row per document with its result. Load only continues
' when company data and the import XML exist; LoadImportOptions then reads that XML into a
' connection string and the names of the views. The import button rebuilds the grid table and
' calls GetInfoFromView for the emitted view and then the received view. Each view row goes
' through ImportDocument, which converts it to grid rows with cargaSourceTable, and then through
' ImportComprobante and Import, which validate, check duplicates by UUID, save, and write the
' outcome back into the grid row and a bitacora record. The handlers share m_DataSource (the
' grid's table), the counters cont, Conter and contCompr, and the global SystemConnectionString,
' which ImportComprobante switches and then restores.
Imports LORVAVEX.MINETRA.Data
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports System.IO
Imports System.Globalization
Imports System.Xml
Imports LORVAVEX.PROCNASA.GLOBAL.CONFIG
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.eFacturas

Public Class xGDC410010

    ''' <summary>
    ''' This is a relative name, so File.Exists in Load and ReadXml in LoadImportOptions both
    ''' resolve it against the process's current directory. The file must contain tables named
    ''' ConfigDataBase and ConfigImport.
    ''' </summary>
    Const FileName As String = "THImportFromViewConfig.xml"

    ''' <summary>
    ''' Built by LoadImportOptions from the first ConfigDataBase row and handed to the view BAL in
    ''' GetInfoFromView. It stays empty when either config table has no rows.
    ''' </summary>
    Private m_ConnectionStringTH As String = String.Empty
    ''' <summary>
    ''' The table bound to the grid. It is recreated on each import click, grows through
    ''' ImportDocument, and its row count feeds cont after each view row.
    ''' </summary>
    Private m_DataSource As DataTable = Nothing
    Dim generalConfigBAL As CLS_GeneralConfigBAL
    ''' <summary>
    ''' Loaded in LoadImportOptions, where it is used only to set the SAT status check box.
    ''' </summary>
    Private m_GeneralConfigInfo As CLS_GeneralConfigInfo
    Private CompanyBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
    ''' <summary>
    ''' Filled in Load. Load closes the form when it is Nothing, so the later uses of Rfc (the view
    ''' filter and the emitter/receiver test in Import) run with a loaded object.
    ''' </summary>
    Private CompanyInfo As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
    ''' <summary>
    ''' Grid row count before the current view row. It is reset to 0 on each import click and
    ''' carried across both views.
    ''' </summary>
    Private cont As Integer = 0
    ''' <summary>
    ''' 1-based progress number shown in the wait form. It restarts at 1 for each view.
    ''' </summary>
    Private contCompr As Integer = 0
    ''' <summary>
    ''' 1-based count of view rows processed since the import click. Unlike contCompr it is not
    ''' reset between views, and it drives the focused grid row.
    ''' </summary>
    Private Conter As Integer = 1
    ''' <summary>
    ''' Total rows returned by the current view, shown as the "n de N" progress text.
    ''' </summary>
    Private ConterRows As Integer = 1
    Private _SucursalParam As String
    Private m_ConnectionString As String

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Property SucursalParam() As String
        Get
            Return _SucursalParam
        End Get
        Set(ByVal value As String)
            _SucursalParam = value
        End Set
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
    ''' Load exits early, closing and disposing the form, when company data or the import XML is
    ''' missing, after offering the matching setup dialog. Otherwise it loads the import options
    ''' inside the bStart/bEnableEvents guard. The es-MX culture is set first because later CDate,
    ''' Format and DataTable text conversions use the thread culture.
    ''' </summary>
    Private Sub xGDC410010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Aplicamos la cultura
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")

        ' The search button has no role on this form, so it is hidden.
        SearchBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        Try
            ' A result of Nothing means the company record has not been configured yet.
            Me.CompanyInfo = Me.CompanyBAL.GetCompaniaInfo
            If Me.CompanyInfo Is Nothing Then
                If MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbCrLf), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                    '' abrimos la forma de configuración general del sistema.
                    Dim ConfigBookInfo As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                    ConfigBookInfo = (New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetBook("eFact_CompanyInfo")
                    Using xForm As New LORVAVEX.MINETRA.WinForms.eBook.CompanyInfoForm
                        xForm.BookId = ConfigBookInfo.Id
                        xForm.ShowDialog()
                    End Using
                End If
                ' This reloads after the dialog, but the form still closes below either way. The
                ' user reopens it to work with the new data.
                CompanyInfo = CompanyBAL.GetCompaniaInfo()

                ' Close, Dispose and Exit Sub together stop the rest of Load from running on a
                ' form that is being torn down.
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If

            ' Without the XML, LoadImportOptions cannot build the connection string or fill in the
            ' view names, so the form closes instead.
            If Not File.Exists(FileName) Then
                If MessageBox.Show(String.Format("Configure los parametros de importacion antes de continuar.{0}¿Abrir configuración?", vbCrLf), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Using xForm As New ImportConfigurationForm
                        xForm.ShowDialog()
                    End Using
                End If

                Me.Close()
                Me.Dispose()
                Exit Sub
            End If

        Catch ex As Exception
            ' The exception is only shown here. Execution still falls through to the option
            ' loading below.
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        'Cargamos las vistas si todo esta bien configurado
        If bStart Then
            ' bStart is cleared while loading and set back in Finally, so the block runs one pass
            ' at a time.
            bStart = False
            ' With bEnableEvents False, the toolbar handlers that test it do nothing while the
            ' options load.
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
                    ' Restored in Finally so that a failed load does not leave every handler
                    ' blocked.
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Main import action. Each press starts a new grid table and resets cont and Conter, then
    ''' imports the emitted view and the received view in that order. If the received view has the
    ''' same name as the emitted one, it is skipped so the same rows are not imported twice.
    ''' </summary>
    Private Sub DirectoryBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DirectoryBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            'Empezamos a procesar
            Cursor = Cursors.WaitCursor
            Try
                ' A new table clears any previous results. The grid is rebound to it so
                ' ImportDocument appends to the same object that m_DataSource refers to.
                m_DataSource = CreateSourceTable()
                ValidatedFilesGridControl.DataSource = m_DataSource

                If ValidaForm() Then
                    ' cont must match the row count of the empty table, or the first index used in
                    ' GetInfoFromView would point past the new rows.
                    cont = 0
                    Conter = 1
                    If Not String.IsNullOrEmpty(ImportEmitidasViewButtonEdit.Text) Then
                        GetInfoFromView(ImportEmitidasViewButtonEdit.Text, CLS_ImportTHFromView_Info.Vistas.Emitidos)
                    End If
                    If Not String.IsNullOrEmpty(ImportRecibidasViewEdit.Text) AndAlso Not ImportRecibidasViewEdit.Text = ImportEmitidasViewButtonEdit.Text Then
                        GetInfoFromView(ImportRecibidasViewEdit.Text, CLS_ImportTHFromView_Info.Vistas.Recibidos)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                ' GetInfoFromView closes its own wait form. This check covers a failure before or
                ' around it, and IsSplashFormVisible prevents closing a form that is not shown.
                If SplashScreenManager2.IsSplashFormVisible = True Then
                    SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub
    Private Sub PreviewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub

    Private Sub ExcelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        ' Exports the current grid content and opens the resulting file.
        CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub
    ''' <summary>
    ''' Paints rows whose IsValid text is "2" in salmon. Import sets that value for every rejected
    ''' or failed document. Negative row handles (group or special rows) are skipped. DBNull is
    ''' tested before CStr because CStr cannot convert DBNull.
    ''' </summary>
    Private Sub RowStryle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        Try
            If e.RowHandle >= 0 AndAlso Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then
                Dim IsValid As String = CStr(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid")))
                ' Import assigns the integer 2, but the column is a String column, so the cell
                ' holds the text "2" that this comparison expects.
                If Not String.IsNullOrEmpty(IsValid) AndAlso IsValid = "2" Then
                    e.Appearance.BackColor = Color.Salmon
                    e.Appearance.BackColor2 = Color.SeaShell
                End If
            End If
        Catch rosex As Exception
            MessageBox.Show(rosex.Message & vbCrLf & rosex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' After the configuration dialog, this instance closes and a fresh one opens as a modal
    ''' dialog. Its Load then rereads the XML. That ShowDialog blocks inside this handler until the
    ''' new form is closed.
    ''' </summary>
    Private Sub ConfigBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfigBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            'Empezamos a procesar
            Cursor = Cursors.WaitCursor
            Try

                ' Only a Yes answer changes anything. No leaves the form as it is.
                If MessageBox.Show(String.Format("Al finalizar se reiniciara la ventana de importación.{0}¿Desea cambiar la configuración de importación?", vbCrLf), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                    Using xForm As New ImportConfigurationForm
                        xForm.ShowDialog()
                    End Using

                    Me.Close()
                    Me.Dispose()
                    'reabrimos esta por las dudas
                    Using xForm As New xGDC410010
                        xForm.ShowDialog()
                    End Using
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
                If SplashScreenManager2.IsSplashFormVisible = True Then
                    SplashScreenManager2.CloseWaitForm()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid schema. DataColumn(name) without a type creates String columns, so the dates
    ''' and numbers written by cargaSourceTable are stored as text. Import and CreategMaestraObject
    ''' convert them back with CDate and CDbl, and both directions depend on the culture set in
    ''' Load.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Dim DataTable1 As New DataTable
        ' Column lookup on a DataRow falls back to a case-insensitive match, so Row("UUID") in
        ' Import finds the "uuid" column defined here.
        Dim ListOfColumns As String() = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie", "RFCEmisor", "RFCReceptor", "RazonSocialEmisor",
                                         "RazonSocialReceptor", "Subtotal", "FullFileName", "Iva", "Total", "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName",
                                         "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio", "Sucursal", "Version", "FormaDePago", "MetodoDePago", "TipoNomina", "ClaveNomina",
                                         "PeriocidadPago", "Cancelado"}
        For Each column As String In ListOfColumns
            Dim DataColumn1 As New DataColumn(column)
            DataTable1.Columns.Add(DataColumn1)
        Next

        Return DataTable1

    End Function
    ''' <summary>
    ''' Asks the row BAL to turn one view row into master entities, then adds one grid row per
    ''' entity to the bound table. It returns the whole accumulated table, or Nothing when the BAL
    ''' returns Nothing. An empty list returns the table unchanged, so the caller's count test fails
    ''' and treats the row as incomplete.
    ''' </summary>
    Public Function ImportDocument(ByVal TypeView As CLS_ImportTHFromView_Info.Vistas,
                                   ByVal GeneralConfigInfo As CLS_GeneralConfigInfo,
                                   ByRef Row2Import As DataRow, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataTable
        Dim ImportTHFromViewBAL As New CLS_ImportTHRowFromViewBAL
        Dim DataTable As DataTable
        Dim gMaestraInfo As New List(Of CLS_gMaestraInfo)

        gMaestraInfo = ImportTHFromViewBAL.ImportRowFromView(Row2Import, TypeView)

        If gMaestraInfo Is Nothing Then
            DataTable = Nothing
        Else
            For Each Item In gMaestraInfo
                Dim rw As DataRow
                ' cargaSourceTable creates the row from m_DataSource's schema without adding it.
                ' It must be added to that same table, which is the grid's DataSource set by the
                ' click handler.
                rw = cargaSourceTable(Item, m_DataSource)
                TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Add(rw)
                ' Lets the grid repaint after each added row while the import runs on the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
            Next
            DataTable = TryCast(ValidatedFilesGridControl.DataSource, DataTable)
        End If

        Return DataTable
    End Function
    ''' <summary>
    ''' Reads the general config and the import XML, builds the view connection string, and fills in
    ''' the view name editors and the company RFC. It is called once from Load, inside that method's
    ''' Try.
    ''' </summary>
    Private Sub LoadImportOptions()
        generalConfigBAL = New CLS_GeneralConfigBAL()
        m_GeneralConfigInfo = generalConfigBAL.GetGeneralConfig
        'carga tabla 
        m_DataSource = CreateSourceTable()
        ValidatedFilesGridControl.DataSource = m_DataSource

        If Not m_GeneralConfigInfo Is Nothing Then
            With m_GeneralConfigInfo
                ' The DBNull check falls back to False so CBool never receives DBNull.
                ChkEValidaEstatusSAT.Checked = CBool(IIf(Not IsDBNull(.ValidarEstatusSAT), .ValidarEstatusSAT, False))
            End With
        End If

        Dim _DataSet As New DataSet
        ' A table missing from the XML makes the Tables("...") lookups below return Nothing, and
        ' the exception reaches Load's handler with its stack trace.
        _DataSet.ReadXml(FileName)

        ' Both config tables need at least one row. Only the first row of each is read.
        If Not _DataSet.Tables Is Nothing AndAlso _DataSet.Tables("ConfigDataBase").Rows.Count > 0 AndAlso _DataSet.Tables("ConfigImport").Rows.Count > 0 Then
            Dim Host As String = CType(_DataSet.Tables("ConfigDataBase").Rows(0)("Host"), String)
            Dim Protocol As String = CType(_DataSet.Tables("ConfigDataBase").Rows(0)("PROTOCOL"), String)
            Dim port As String = CType(_DataSet.Tables("ConfigDataBase").Rows(0)("PORT"), String)
            Dim serviceName As String = CType(_DataSet.Tables("ConfigDataBase").Rows(0)("SERVICE_NAME"), String)
            Dim UserID As String = CType(_DataSet.Tables("ConfigDataBase").Rows(0)("User_Id"), String)
            Dim Password As String = CType(_DataSet.Tables("ConfigDataBase").Rows(0)("Password"), String)

            ' Builds a descriptor-style connection string (protocol, host, port and service name)
            ' with a 60-second connection timeout.
            m_ConnectionStringTH = String.Format("Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL={0})(HOST={1})(PORT={2}))(CONNECT_DATA=(SERVICE_NAME={3})));User Id = {4}; Password = {5}; Connection Timeout=60; ",
                                               Protocol, Host, port, serviceName, UserID, Password)

            ' These values are view names. The import button passes the Emitidos and Recibidos
            ' ones to GetInfoFromView.
            ImportEmitidasViewButtonEdit.EditValue = _DataSet.Tables("ConfigImport").Rows(0)("Emitidos")
            ImportRecibidasViewEdit.EditValue = _DataSet.Tables("ConfigImport").Rows(0)("Recibidos")
            ImportRecibosViewEdit.EditValue = _DataSet.Tables("ConfigImport").Rows(0)("Recibos")

        End If

        CompanyRFCTextEdit.EditValue = CompanyInfo.Rfc
    End Sub

    ''' <summary>
    ''' Queries one view for the company's documents between the two dates, then imports them row by
    ''' row while a wait form shows progress. Any exception is rethrown with a "Información:" prefix
    ''' for the click handler to show. Finally always clears the status text and closes the wait
    ''' form.
    ''' </summary>
    Private Sub GetInfoFromView(ByVal View As String, ByVal TypeView As CLS_ImportTHFromView_Info.Vistas)
        Try
            Dim _CLS_GeneralConfigDAL As New CLS_GeneralConfigDAL
            Dim FieldDateType As String = String.Empty

            Dim GeneralConfigInfo As CLS_GeneralConfigInfo = _CLS_GeneralConfigDAL.GetEntityObjects()
            If Not GeneralConfigInfo Is Nothing Then
                ' TipoFecha picks which view column the date range applies to. If no config is
                ' found, FieldDateType stays empty.
                If GeneralConfigInfo.TipoFecha = "Fecha de Timbrado" Then
                    FieldDateType = "FECHA_TIMBRADO"
                Else
                    FieldDateType = "FECHA_FACTURACION"
                End If
            End If

            SetProgramMessage("Obteniendo información de la vista...")
            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption(String.Format("Consultando comprobantes {0}", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Emitidos, "Emitidos", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Recibidos, "Recibidos", ""))))
            SplashScreenManager2.SetWaitFormDescription("Espere, por favor...")

            Dim importTHFromViewBAL As CLS_ImportTHFromView_BAL = New CLS_ImportTHFromView_BAL()

            importTHFromViewBAL.ConnectionString = m_ConnectionStringTH
            Dim DataTableTh As DataTable = Nothing
            ' Each date is formatted as "yyyy/MM/dd" and parsed again with CDate, which drops any
            ' time part, so an edit value with a time becomes midnight of the same day.
            DataTableTh = importTHFromViewBAL.GetEntityObjectsByFechas(View, FieldDateType,
                                                                       CompanyInfo.Rfc, CDate(Format(CDate(Me.FiniImpTextEdit.EditValue), "yyyy/MM/dd")),
                                                                       CDate(Format(CDate(Me.FfinTextEdit.EditValue), "yyyy/MM/dd")))
            ' A result of Nothing ends this view with a message. Finally still closes the wait
            ' form, and the caller goes on to the next view.
            If DataTableTh Is Nothing Then
                MessageBox.Show(String.Format("No se encontró información de comprobantes {0}", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Emitidos, "Emitidos", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Recibidos, "Recibidos", ""))), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim generalConfigBAL As CLS_GeneralConfigBAL = New CLS_GeneralConfigBAL()
            Dim Res As CLS_GeneralConfigInfo
            SetProgramMessage("Obteniendo información de la configuración general...")

            ' Res is passed to ImportDocument as its GeneralConfigInfo argument for every row.
            Res = generalConfigBAL.GetGeneralConfig()

            SplashScreenManager2.SetWaitFormCaption(String.Format("Obteniendo información de comprobantes {0}", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Emitidos, "Emitidos", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Recibidos, "Recibidos", ""))))
            System.Windows.Forms.Application.DoEvents()
            ' The progress number restarts for each view, but Conter and cont keep counting from
            ' the previous view.
            contCompr = 1
            ' Limits the incomplete-data message to one per view call, however many rows fail.
            Dim primeravuelta As Boolean = True

            SetProgramMessage("Inicia el ciclo entre los documentos...")
            ConterRows = DataTableTh.Rows.Count

            For Each Row2Import As DataRow In DataTableTh.Rows
                SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1} Comprobantes {2}", contCompr, ConterRows, IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Emitidos, "Emitidos", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Recibidos, "Recibidos", ""))))

                Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                ' BitacoraInfo starts as Nothing. ImportComprobante builds its own bitacora
                ' object.
                Dim resdt As DataTable = ImportDocument(TypeView, Res, Row2Import, BitacoraInfo)

                ' resdt is the accumulated grid table, and cont is the grid's row count before
                ' this source row, so a row past cont is one this source row added.
                If Not resdt Is Nothing AndAlso resdt.Rows.Count > cont Then
                    ' ImportDocument returns the whole grid table. cont picks this source row's
                    ' first grid row, however many rows earlier source rows added. cont keeps
                    ' counting across both views because the table is new only when the import
                    ' button is pressed.
                    ImportComprobante(resdt.Rows(cont), Conter, BitacoraInfo)
                Else
                    If primeravuelta Then
                        MessageBox.Show(String.Format("Existen comprobantes {0} con información incompleta, se omitirán en el proceso de importación.",
                                                           IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Emitidos, "Emitidos", IIf(TypeView = CLS_ImportTHFromView_Info.Vistas.Recibidos, "Recibidos", ""))), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        primeravuelta = False
                    End If
                End If
                ' After this, cont points at the first grid row the next view row will add.
                ' Example: row 1 adds one grid row (cont 0 to 1), row 2 returns Nothing (cont
                ' stays 1), and row 3's new row sits at index 1 and is imported.
                cont = m_DataSource.Rows.Count
                ' Conter counts view rows, so this handle equals the current grid row only while
                ' every view row has added exactly one grid row.
                ValidateFiles1GridView.FocusedRowHandle = Conter - 1
                contCompr += 1
                Conter += 1
                System.Windows.Forms.Application.DoEvents()
            Next
        Catch ex As Exception
            ' Only the message text is kept, with a prefix. The click handler shows it in a
            ' message box.
            Throw New Exception(String.Format("Información: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            If SplashScreenManager2.IsSplashFormVisible = True Then
                SplashScreenManager2.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each RFC found in the company connection list points the global SystemConnectionString at
    ''' that company before Import runs. An invoice whose emitter and receiver both have an entry is
    ''' therefore imported twice, once into each database. With no match it is imported once through
    ''' the current connection. The original value is put back in the Finally block.
    ''' </summary>
    Private Sub ImportComprobante(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As CLS_BitacoraInfo)
        ' Saved so the Finally below can restore the global connection after one or both switched
        ' imports.
        Dim llvarconsistr = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        ' One bitacora object is created per call. When both RFCs match, the two Import passes
        ' write to this same object.
        BitacoraInfo = New CLS_BitacoraInfo

        Dim ComRFCBAL As New CLS_ComConBAL
        Dim ListComRFC As List(Of CLS_CompConInfo) = New List(Of CLS_CompConInfo)
        Dim RFCEmisor As String = ""
        Dim RFCReceptor As String = ""

        Try
            ' Each entry links an RFC to a connection string. If several entries share an RFC, the
            ' last one in the list wins.
            ListComRFC = ComRFCBAL.GetEntityObjects()
            For Each rfcItem As CLS_CompConInfo In ListComRFC
                If rfcItem.RFC = Row("RFCEmisor") Then
                    RFCEmisor = rfcItem.Conn
                End If
                If rfcItem.RFC = Row("RFCReceptor") Then
                    RFCReceptor = rfcItem.Conn
                End If
            Next
        Catch ex As Exception
            ' The lookup runs before the connection is switched, so rethrowing leaves the global
            ' value untouched.
            Throw
        End Try

        If RFCEmisor = "" AndAlso RFCReceptor = "" Then
            ' This runs outside the Try below because the connection was never changed.
            Import(Row, Counter, BitacoraInfo)
        End If
        Try
            ' Import writes errors from inside its Try into the row instead of throwing them, so
            ' the receiver pass still runs after a failed emitter pass. Both passes update the
            ' same DataRow, so the grid shows the receiver pass's message.
            If RFCEmisor <> "" Then
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = RFCEmisor
                Import(Row, Counter, BitacoraInfo)
            End If
            If RFCReceptor <> "" Then
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = RFCReceptor
                Import(Row, Counter, BitacoraInfo)
            End If
        Finally
            LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = llvarconsistr
        End Try
    End Sub

    ''' <summary>
    ''' Validates one grid row, checks for an existing master by UUID, saves the master and the
    ''' comprobante layout, and records the result in ResultMessage/IsValid plus a bitacora entry.
    ''' Every failure inside the Try ends as IsValid 2 with the exception text as the row's message.
    ''' </summary>
    Private Sub Import(ByVal Row As DataRow, ByVal Counter As Integer, ByVal BitacoraInfo As CLS_BitacoraInfo)
        Dim gMaestraBAL As New CLS_gMaestraBAL()
        Dim gMaestraInfo As CLS_gMaestraInfo
        Dim gComprobanteInfo As CLS_gComprobanteInfo = Nothing
        Dim gComprobanteBAL As New CLS_gComprobanteBAL()
        Dim bitacoraBal As New CLS_BitacoraBAL
        Dim gTrasladosBAL As New CLS_gTrasladosBAL()
        Dim gRetencionesBAL As New CLS_gRetencionesBAL()
        Dim ioXML As New CLS_IoXMLBAL()
        Dim IdgMaestra As Integer
        Dim IdComprobante As Integer

        Try
            System.Windows.Forms.Application.DoEvents() 'Damos el control al sistema para actualizar el GRID.
            ' Version is read with ToString, so DBNull becomes an empty string and fails this
            ' check. The other fields use CStr.
            If ((String.IsNullOrWhiteSpace(Row("Version").ToString()))) Then
                Throw New Exception("El atributo Version esta vacío")
            End If
            If ((String.IsNullOrWhiteSpace(CStr(Row("UUID"))))) Then
                Throw New Exception("El atributo UUID esta vacío")
            End If
            If ((String.IsNullOrWhiteSpace(CStr(Row("Folio"))))) Then
                Throw New Exception("El atributo Folio esta vacío")
            End If
            If ((String.IsNullOrWhiteSpace(CStr(Row("TipoComprobante"))))) Then
                Throw New Exception("El atributo TipoComprobante esta vacío")
            End If
            If ((String.IsNullOrWhiteSpace(CStr(Row("Origen"))))) Then
                Throw New Exception("El atributo Origen esta vacío")
            End If

            Dim _CLS_GeneralConfigDAL As New CLS_GeneralConfigDAL
            ' Assigning Nothing to a Date gives its default value, which serves as the "empty"
            ' marker in the date checks below.
            Dim FechaTimb As Date = Nothing

            Dim GeneralConfigInfo As CLS_GeneralConfigInfo = _CLS_GeneralConfigDAL.GetEntityObjects()
            If Not GeneralConfigInfo Is Nothing Then
                ' With TipoFecha "Fecha de Timbrado" the FechaFacturacion value is tested; with
                ' any other TipoFecha, FechaTimbrado is tested.
                If GeneralConfigInfo.TipoFecha = "Fecha de Timbrado" Then
                    If CDate(Row("FechaFacturacion")) = FechaTimb Then
                        Throw New Exception("El atributo FechaFacturacion esta vació")
                    End If
                Else
                    If CDate(Row("FechaTimbrado")) = FechaTimb Then
                        Throw New Exception("El atributo FechaTimbrado esta vacío")
                    End If
                End If
            End If

            ' UUID is the duplicate key. IdgMaestra keeps the existing master ID and IdComprobante
            ' the existing comprobante ID; both stay 0 for a new invoice.
            gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(CStr(Row("UUID")))
            If gMaestraInfo Is Nothing Then
                gMaestraInfo = CreategMaestraObject(Row)
            Else
                IdgMaestra = gMaestraInfo.ID
                gComprobanteInfo = gComprobanteBAL.GetEntityObject(IdgMaestra)
                ' Overwrite rebuilds the master from the row but keeps the existing ID, so later
                ' saves target the stored record.
                If SobrescribirCheckEdit.Checked Then
                    gMaestraInfo = CreategMaestraObject(Row)
                    gMaestraInfo.ID = IdgMaestra
                End If
                If gComprobanteInfo IsNot Nothing Then
                    IdComprobante = gComprobanteInfo.Id
                End If
            End If

            ' The document goes ahead when no comprobante exists for the master or overwrite is
            ' checked. Otherwise it is reported as already existing.
            If gComprobanteInfo Is Nothing OrElse SobrescribirCheckEdit.Checked = True Then

                ' The company must be the emitter or the receiver. Otherwise the row is rejected
                ' and nothing is saved.
                If (CompanyInfo.Rfc = Row("RFCEmisor")) OrElse (CompanyInfo.Rfc = Row("RFCReceptor")) Then
                    gComprobanteInfo = New CLS_gComprobanteInfo

                    ' The grid table has no address, certificate or seal columns, so these fields
                    ' are saved blank or zero.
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
                    ' IIf evaluates every argument, so gMaestraBAL.Save runs here even when IdgMaestra
                    ' is above zero. In that case its return value is thrown away and IdgMaestra is
                    ' used.
                    ' With Sobrescribir checked, the master is saved once more just below.
                    gComprobanteInfo.IdgMaestra = CInt(IIf(IdgMaestra > 0, IdgMaestra, gMaestraBAL.Save(gMaestraInfo, Nothing, Nothing)))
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
                    ' 0 marks a new comprobante. An existing one keeps the ID found for its
                    ' master.
                    gComprobanteInfo.Id = CInt(IIf(IdComprobante > 0, IdComprobante, 0))
                    ' Only the header is saved. The detail list is left empty.
                    gComprobanteInfo.Detalle = New List(Of CLS_gComprobanteDetalleInfo)

                    If SobrescribirCheckEdit.Checked AndAlso IdgMaestra > 0 Then
                        gMaestraBAL.Save(gMaestraInfo, Nothing, Nothing)
                    End If

                    gComprobanteBAL.SaveLayout(gComprobanteInfo)

                    Row("ResultMessage") = "Importado ok"

                    BitacoraInfo.IdgMaestra = gComprobanteInfo.IdgMaestra
                    BitacoraInfo.Message = CType(Row("ResultMessage"), String)
                Else
                    Row("ResultMessage") = "El comprobante no fue emitido por ni para esta empresa"
                    Row("IsValid") = 2
                    ''agrega para que los logueé en bitacora
                    BitacoraInfo.IdgMaestra = IdgMaestra
                    BitacoraInfo.Message = CType(Row("ResultMessage"), String)
                End If


            Else
                Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row("Serie"), Row("Folio"))
                Row("IsValid") = 2

                BitacoraInfo.IdgMaestra = IdgMaestra
                BitacoraInfo.Message = CType(Row("ResultMessage"), String)
            End If

        Catch ex As Exception
            ' Any exception from the checks or saves becomes the row's visible message and turns
            ' the row salmon through RowStryle.
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = CType(Row("ResultMessage"), String)

        Finally
            System.Windows.Forms.Application.DoEvents() 'Damos el control al sistema para actualizar el GRID.

            ' Counter is the caller's Conter. For example, Counter 3 focuses handle 1, one above
            ' the handle GetInfoFromView focuses after this returns.
            ValidateFiles1GridView.FocusedRowHandle = Counter - 2
            ' Saved in Finally, so every pass writes a bitacora record whatever the outcome. A
            ' document imported into both RFC databases produces two records.
            bitacoraBal.Save(BitacoraInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Maps one master entity to a new, detached row of DT. The caller adds it. Year and month name
    ''' come from the date that TipoFecha selects. Without a general config, Anio stays 0 and Mes
    ''' stays empty.
    ''' </summary>
    Private Function cargaSourceTable(gMaestra As CLS_gMaestraInfo, ByVal DT As DataTable) As DataRow
        Dim r As DataRow
        Dim Anio As Integer
        Dim Mes As String = ""
        r = DT.NewRow

        ' The general config is read again for every document converted.
        Dim generalConfigInfo As CLS_GeneralConfigInfo = New CLS_GeneralConfigDAL().GetEntityObjects()
        If Not generalConfigInfo Is Nothing Then
            If generalConfigInfo.TipoFecha = "Fecha de Timbrado" Then
                Anio = Year(gMaestra.FechaTimbrado)
                Mes = MesEsp(Month(gMaestra.FechaTimbrado))
            Else
                Anio = Year(gMaestra.FechaFacturacion)
                Mes = MesEsp(Month(gMaestra.FechaFacturacion))
            End If
        End If

        With gMaestra
            r.Item("FechaFacturacion") = .FechaFacturacion
            r.Item("FechaTimbrado") = .FechaTimbrado
            ' The Boolean becomes the text "1" or "0". Import later overwrites it with 2 on
            ' rejection.
            r.Item("IsValid") = IIf(.IsValid, "1", "0")
            r.Item("Origen") = .Origen
            ' UUIDs are upper-cased here and again in CreategMaestraObject and Import, so the
            ' duplicate lookup compares upper-case values.
            r.Item("uuid") = .uuid.ToUpper
            r.Item("Serie") = .Serie
            r.Item("RFCEmisor") = .RFCEmisor
            r.Item("RFCReceptor") = .RFCReceptor
            r.Item("RazonSocialEmisor") = .RazonSocialEmisor
            r.Item("RazonSocialReceptor") = .RazonSocialReceptor
            r.Item("Subtotal") = .Subtotal
            ' FullFileName, FileName, IdBitacora and Sucursal have no source in a view row, so
            ' they are written empty.
            r.Item("FullFileName") = ""
            r.Item("Iva") = .Iva
            r.Item("Total") = .Total
            r.Item("XML") = .XML
            r.Item("Folio") = .Folio
            r.Item("TipoComprobante") = .TipoComprobante.ToLower
            r.Item("ResultMessage") = ""
            r.Item("FileName") = ""
            r.Item("IdBitacora") = ""
            r.Item("Anio") = Anio
            r.Item("Mes") = Mes
            r.Item("Moneda") = .Moneda
            r.Item("TipoCambio") = .TipoDeCambio
            r.Item("Sucursal") = ""
            r.Item("Version") = .Version
            r.Item("FormaDePago") = .FormaDePago
            r.Item("MetodoDePago") = .MetodoDePago
            r.Item("TipoNomina") = .TipoNomina
            r.Item("ClaveNomina") = .ClaveNomina
            r.Item("PeriocidadPago") = .PeriodicidadPago
            r.Item("Cancelado") = .Cancelado
        End With
        Return r
    End Function

    ''' <summary>
    ''' Shared converter from a grid row back to a master entity, used for new masters and for
    ''' overwrites. It returns Nothing only when Row is Nothing. Conversion errors from CDate, CDbl
    ''' or CInt propagate to the caller, which is Import's Catch here.
    ''' </summary>
    Public Shared Function CreategMaestraObject(ByVal Row As DataRow) As CLS_gMaestraInfo
        Dim Agrupacion As CLS_AgrupacionesInfo
        Try
            If Not Row Is Nothing Then
                Dim gMaestraInfo As New CLS_gMaestraInfo
                Dim AgrupacionesBal As New CLS_AgrupacionesBAL

                With gMaestraInfo
                    .FechaTimbrado = CDate(Row("FechaTimbrado"))
                    .Folio = If(Row("Folio") IsNot DBNull.Value, Row("Folio").ToString.Trim, "")
                    .FechaFacturacion = CDate(Row("FechaFacturacion"))
                    .Iva = CDbl(Row("Iva"))

                    ' Singular or plural spellings in any case map to one canonical Origen. For
                    ' example, "CLIENTE" lowercases to "cliente" and becomes "Clientes". An
                    ' unmatched value leaves Origen unset.
                    Select Case Row("Origen").ToString.ToLower
                        Case "cliente", "clientes"
                            .Origen = "Clientes"
                        Case "proveedor", "proveedores"
                            .Origen = "Proveedores"
                        Case "pago", "pagos"
                            .Origen = "Pagos"
                        Case "recibonomina"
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
                    .ClaveNomina = If(Row("ClaveNomina") IsNot DBNull.Value, Row("ClaveNomina").ToString, "")
                    .TipoNomina = If(Row("TipoNomina") IsNot DBNull.Value, Row("TipoNomina").ToString, "")

                    ' Full names and one-letter codes map to lowercase type names. Anything else
                    ' is only lowercased. Since cargaSourceTable already lowercased the type, a
                    ' value such as "ingreso" reaches the Else branch and stays "ingreso".
                    If Trim(CStr(Row("TipoComprobante"))) = "Ingreso" Then
                        .TipoComprobante = "ingreso"
                    ElseIf Trim(CStr(Row("TipoComprobante"))) = "Egreso" Then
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
                    .Mes = CStr(Row("Mes"))
                    .Moneda = Row("Moneda").ToString.Trim
                    ' TipoDeCambio is set only when the cell reads as numeric. Otherwise it keeps
                    ' the entity's default value.
                    If IsNumeric(Row("TipoCambio")) Then
                        .TipoDeCambio = CDbl(IIf(IsDBNull(Row("TipoCambio")), 0, Row("TipoCambio")))
                    End If
                    .Informacion = "No se ha validado este documento."

                    ' Grouping fallback: first the unclassified group for this Origen and type,
                    ' then, for "N" only, the egreso group, then the ingreso group. If all three
                    ' lookups return Nothing, AgrupacionId is left unset.
                    Agrupacion = AgrupacionesBal.GetAgrupacionSinClasificar(.Origen, .TipoComprobante)
                    If Trim(CStr(Row("TipoComprobante"))) = "N" Then
                        If Agrupacion Is Nothing Then
                            Agrupacion = AgrupacionesBal.GetAgrupacionSinClasificar(.Origen, "egreso")
                        End If
                    End If

                    If Agrupacion Is Nothing Then
                        Agrupacion = AgrupacionesBal.GetAgrupacionSinClasificar(.Origen, "ingreso")
                    End If

                    If Agrupacion IsNot Nothing Then
                        .AgrupacionId = Agrupacion.Id
                    End If

                    .FormaDePago = CStr(Row("FormaDePago"))
                    .MetodoDePago = CStr(Row("MetodoDePago"))

                    Return gMaestraInfo
                End With
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps 1 to 12 to Spanish month names. Any other number returns an empty string.
    ''' </summary>
    Function MesEsp(ByVal Op As Integer) As String
        MesEsp = ""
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
    End Function

    ''' <summary>
    ''' Moves FileName from the processed folder to the error folder, each extended with a "_yyyyMM"
    ''' subfolder for the current month. The error subfolder is created if needed, and any existing
    ''' file there is deleted first so Move does not fail. A missing source file is silently
    ''' skipped.
    ''' </summary>
    Sub MoverArchivoExcepcion(ByVal ProcessedPath As String, ByVal ErrorPath As String, ByVal FileName As String)
        ProcessedPath &= String.Format("\{0}", Format(Now, "_yyyyMM"))
        ErrorPath &= String.Format("\{0}", Format(Now, "_yyyyMM"))
        If Not System.IO.Directory.Exists(ErrorPath) Then System.IO.Directory.CreateDirectory(ErrorPath)
        Dim SOURCE_FILE As String = System.IO.Path.Combine(ProcessedPath, FileName)
        Dim DESTINATION_FILE As String = System.IO.Path.Combine(ErrorPath, FileName)
        If System.IO.File.Exists(DESTINATION_FILE) Then System.IO.File.Delete(DESTINATION_FILE)
        If System.IO.File.Exists(SOURCE_FILE) Then System.IO.File.Move(SOURCE_FILE, DESTINATION_FILE)
    End Sub

    ''' <summary>
    ''' Checks both dates and that at least one of the emitted or received views is named. On the
    ''' first failed check it shows the message and falls out of the function without a Return, so
    ''' the result is False.
    ''' </summary>
    Public Function ValidaForm() As Boolean
        Try
            If String.IsNullOrEmpty(FiniImpTextEdit.Text) Then
                Throw New Exception("Debe seleccionar una Fecha inicial.")
            End If
            If String.IsNullOrEmpty(FfinTextEdit.Text) Then
                Throw New Exception("Debe seleccionar una Fecha Final.")
            End If

            ' The Recibos view is not considered, because the import button only reads the other
            ' two.
            If String.IsNullOrEmpty(ImportEmitidasViewButtonEdit.Text) AndAlso String.IsNullOrEmpty(ImportRecibidasViewEdit.Text) Then
                Throw New Exception("Se debe configurar al menos un origen de datos. Verifique la configuración de importación.")
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

End Class
