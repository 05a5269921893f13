' Pulls pending invoice records from an external SQL Server table, validates each one into a local
' grid DataTable, saves the valid ones into the gMaestra tables and writes a status back to the
' external table. The Load handler checks company data and the external-server configuration,
' builds the external connection string and the grid table, then either waits for the user or,
' when IsAutomatic is set, runs the search and closes itself. GetComprobantesFromExternalDB pages
' through the source and sends each row through ImportToSourceTable for validation and
' ImportComprobante for saving. Failures are recorded through CLS_gImportFail_BAL. The fields
' ConnectionString, ServerConfigInfo, BindingFieldsInfo and GridDataSource are set during Load and
' read by every later step, and saving may briefly repoint the global system connection string at
' a per-company database.
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.Funciones
Imports LORVAVEX.PROCNASA.[GLOBAL].CONFIG

''' <summary>
''' Handlers share the bStart and bEnableEvents flags as a re-entry guard: each sets bEnableEvents
''' to False on entry and back to True in Finally, so value changes made by the code itself do not
''' run the handlers again.
''' </summary>
Public Class InvoiceImportForm2

#Region " Global Class Variables "
    ''' <summary>
    ''' Branch id supplied by the caller; when set, LoadImportOptions selects it in
    ''' SucursalLookUpEdit, and the lookup's change handler then starts an import. The value must
    ''' convert to Decimal.
    ''' </summary>
    Public Property SucursalParam As String
    ''' <summary>
    ''' Connection string for the external source server, built in Load from ServerConfigInfo; every
    ''' CLS_InterfazSql_BAL instance in this form uses it.
    ''' </summary>
    Private Property ConnectionString As String
    ''' <summary>
    ''' Server entry matching LayoutImportConfigForm.ConfigId and the ZalrevikLayoutImport key; its
    ''' TableName names the external table for every count, fetch, delete and status update.
    ''' </summary>
    Private ServerConfigInfo As CLS_ExternalTable_InfoServerConfig
    ''' <summary>
    ''' Column mapping for the same configuration; FindBindingField resolves logical names such as
    ''' UUID or Observaciones3 to external column names through it.
    ''' </summary>
    Private BindingFieldsInfo As CLS_ExternalTable_InfoBindingFields
    ''' <summary>
    ''' One row per fetched record with its validation result; rebuilt by CreateSourceTable and
    ''' bound to the grid only in interactive mode.
    ''' </summary>
    Private GridDataSource As DataTable
    ''' <summary>
    ''' When True the import runs unattended: most message boxes are suppressed, the grid is not
    ''' bound or focused, and the form closes itself after the search.
    ''' </summary>
    Public Property IsAutomatic As Boolean

#End Region 'Global Class Variables

#Region "Form Events"

    ''' <summary>
    ''' Runs in two phases. The company check runs every time; with no company info the user may
    ''' open CompanyInfoForm, but the form closes either way. The import setup then runs only while
    ''' bStart and bEnableEvents are both True, and its Finally sets both back to True.
    ''' </summary>
    Private Sub InvoiceImportForm2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim oCompaniaBAL = New CLS_CompaniaBAL
            Dim oCompaniaInfo = New CLS_CompaniaInfo
            ' An exception from this check is only shown; setup continues below.
            oCompaniaInfo = oCompaniaBAL.GetCompaniaInfo
            If oCompaniaInfo Is Nothing Then
                If MessageBox.Show($"Configure los datos de la compañia antes de continuar.{vbCrLf}¿Abrir configuración?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Dim oBook = New CLS_BookInfo
                    ' The book Id tells the company-info form which book to edit.
                    oBook = New CLS_Book().GetBook("eFact_CompanyInfo")
                    Using f As New WinForms.eBook.CompanyInfoForm
                        f.BookId = oBook.Id
                        f.ShowDialog()
                    End Using
                End If
                ' The form closes whether or not the user completed the company setup, so it has
                ' to be opened again afterwards.
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                SetProgramMessage("Cargando módulo.")
                FormNameBarStaticItem.Caption = Me.Name

                Try
                    'Revisamos si ya se ha hecho la configuración de servidor externo
                    If Not CLS_InterfazSql_BAL.ConfigExists("ExternalServerConfig.xml", LayoutImportConfigForm.ConfigId, "ZalrevikLayoutImport") Then
                        ' This first check only offers the configuration dialog; the check below
                        ' reads the file again so settings saved from that dialog take effect in
                        ' the same load.
                        If MessageBox.Show("No se ha configurado el servidor para la importación BD a BD. ¿Abrir configuración?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            Dim f As New LayoutImportConfigForm
                            f.ShowDialog()
                            f.Dispose()
                        End If
                    End If
                    Dim objExternalTable_Info As CLS_ExternalTable_Info = Nothing
                    ' If the entry is still missing after the dialog, loading stops, because
                    ' everything below needs the server entry.
                    If CLS_InterfazSql_BAL.ConfigExists("ExternalServerConfig.xml", LayoutImportConfigForm.ConfigId, "ZalrevikLayoutImport") Then
                        objExternalTable_Info = New CLS_ExternalTable_Info
                        ' LoadOrSaveFromFile returns the instance to use, so its result replaces
                        ' the freshly created object.
                        objExternalTable_Info = objExternalTable_Info.LoadOrSaveFromFile("ExternalServerConfig.xml")
                    Else
                        MessageBox.Show("No es posible continuar si no realiza la configuración del servidor donde se tomarán los comprobantes.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                        Exit Sub
                    End If

                    ' Both lookups use the same ConfigId and key pair, so the server entry and its
                    ' column mapping belong to one configuration.
                    ServerConfigInfo = objExternalTable_Info.ServerConfig.Find(Function(x) x.Id = LayoutImportConfigForm.ConfigId AndAlso x.Key = "ZalrevikLayoutImport")
                    BindingFieldsInfo = objExternalTable_Info.BindingFields.Find(Function(x) x.ConfigId = LayoutImportConfigForm.ConfigId AndAlso x.ConfigKey = "ZalrevikLayoutImport")
                    If BindingFieldsInfo Is Nothing Then
                        MessageBox.Show("No se encontró la relación de campos para la importación.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                        Exit Sub
                    End If

                    ' The credentials come from the stored server entry; the result is kept in
                    ' ConnectionString for all later external calls.
                    ConnectionString = SqlHelper.BuildSQLConnectionString(ServerConfigInfo.Server, ServerConfigInfo.UserName, ServerConfigInfo.Password, ServerConfigInfo.DataBaseName)
                    Try
                        Dim oZalrevikSql_BAL As CLS_InterfazSql_BAL = New CLS_InterfazSql_BAL With {.ConnectionString = ConnectionString}
                        ' Any exception raised while checking the layout against the external
                        ' server closes the form, which is how an unreachable or mismatched source
                        ' is reported.
                        oZalrevikSql_BAL.LayoutCheckConfig(objExternalTable_Info, LayoutImportConfigForm.ConfigId, "ZalrevikLayoutImport")
                    Catch ex2 As Exception
                        MessageBox.Show(ex2.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                        Exit Sub
                    End Try
                    ' Builds the grid table and the branch lookup; it has to follow the connection
                    ' setup because selecting SucursalParam there can start an import at once.
                    LoadImportOptions()
                    If Me.IsAutomatic Then
                        ' bEnableEvents is False at this point; it is turned on so the search
                        ' handler's guard lets the click through.
                        bEnableEvents = True
                        Me.SearchBarButtonItem.PerformClick()
                    End If
                Catch ex As System.Exception
                    ' Unlike the other handlers, this message box is shown even when IsAutomatic
                    ' is set.
                    MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    ' Restored even after Close, so the flags are not left False for a later Load
                    ' or handler.
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage(String.Empty)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End Try
            End If
        End If
    End Sub

#End Region 'Form events

#Region " Ribbon Control Events "

    ''' <summary>
    ''' Entry point for both the Search button and automatic mode. Errors are shown only
    ''' interactively; in automatic mode they are dropped and the form closes and disposes in
    ''' Finally, whether the import succeeded or not.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Try
                GetComprobantesFromExternalDB()
            Catch ex As Exception
                If Not Me.IsAutomatic Then
                    MessageBox.Show($"SearchBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Finally
                bEnableEvents = True
                If Me.IsAutomatic Then
                    Me.Close()
                    Me.Dispose()
                End If
            End Try
        End If
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub

    Private Sub ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Me.ValidatedFilesGridControl)
    End Sub

#End Region ' Ribbon Control Events

#Region " GridView Events "

    ''' <summary>
    ''' Highlights rows whose IsValid is 2, the rejection code set by ImportToSourceTable and
    ''' Import, with a salmon-to-seashell gradient. Negative row handles and DBNull cells are
    ''' skipped.
    ''' </summary>
    Private Sub ValidateFiles1GridView_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ValidateFiles1GridView.RowStyle
        If Not Me.IsAutomatic Then
            Try
                If e.RowHandle >= 0 AndAlso Not IsDBNull(ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))) Then
                    ' The Integer cell is read into a String, so the test below compares against
                    ' the text "2".
                    Dim datEstatus As String = ValidateFiles1GridView.GetRowCellValue(e.RowHandle, ValidateFiles1GridView.Columns("IsValid"))
                    If (Not String.IsNullOrEmpty(datEstatus)) Then
                        If datEstatus = "2" Then
                            e.Appearance.BackColor = Color.Salmon
                            e.Appearance.BackColor2 = Color.SeaShell
                        End If
                    End If
                End If
            Catch ex As Exception
                If Not Me.IsAutomatic Then
                    MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End Try
        End If
    End Sub

#End Region ' GridView Events

#Region " Custom Control Events "

    ''' <summary>
    ''' Reacts to a branch selection, including the one LoadImportOptions makes from SucursalParam.
    ''' It needs a numeric value, a branch table with an ImportFilePath column and a NUM_DOC row
    ''' matching the value; then it empties GridDataSource, sets the branch id as the default
    ''' Sucursal and runs the same external fetch as the Search button. Example: EditValue 7 selects
    ''' with "NUM_DOC = 7"; no matching row means nothing is imported.
    ''' </summary>
    Private Sub SucursalLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles SucursalLookUpEdit.EditValueChanged
        If bEnableEvents Then
            bEnableEvents = False
            Try
                SetProgramMessage("Cargamos la configuración de la sucursal a importar...")
                If SucursalLookUpEdit.EditValue IsNot Nothing AndAlso IsNumeric(SucursalLookUpEdit.EditValue) Then
                    ' Implicit conversion; the IsNumeric check above keeps it from failing on
                    ' text.
                    Dim sucid As Integer = SucursalLookUpEdit.EditValue

                    Dim oSucursalesDataTable As DataTable = SucursalLookUpEdit.Properties.DataSource
                    If oSucursalesDataTable IsNot Nothing AndAlso oSucursalesDataTable.Rows.Count > 0 Then
                        ' Only the presence of the ImportFilePath column is checked here; its
                        ' value is not read in this form.
                        If oSucursalesDataTable.Columns.Contains("ImportFilePath") Then
                            Dim sucfiltered As DataRow() = oSucursalesDataTable.Select($"NUM_DOC = {sucid}", "", DataViewRowState.CurrentRows)
                            If sucfiltered IsNot Nothing AndAlso sucfiltered.Length > 0 Then
                                Dim dt As DataTable = Me.GridDataSource
                                'Limpiamos la tabla con la colección de datos de la importación.
                                dt.Clear()
                                ' Rows added to the table after this get this Sucursal value
                                ' unless they set the column themselves.
                                dt.Columns("Sucursal").DefaultValue = sucid
                                GetComprobantesFromExternalDB()
                            End If
                        Else
                            If Not Me.IsAutomatic Then
                                MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePath] del book [aud_sucursal]")
                            End If
                            ' Exit Sub still passes through Finally, so the flag, message and
                            ' cursor are restored.
                            Exit Sub
                        End If
                    End If
                Else
                    If Not Me.IsAutomatic Then
                        MessageBox.Show("Debe seleccionar una sucursal válida del combo.")
                    End If
                End If

            Catch ex As Exception
                If Not Me.IsAutomatic Then
                    MessageBox.Show($"SucursalLookUpEdit_EditValueChanged: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub
#End Region ' Custom Control Events

#Region "Methods"

    ''' <summary>
    ''' Maps a month number to its Spanish name for the Mes grid column; for example Op 3 gives
    ''' "Marzo". Values outside 1 to 12 match no Case and return Nothing.
    ''' </summary>
    Function MesEsp(ByVal Op As Integer) As String
        Select Case Op
            Case 1
                Return "Enero"
            Case 2
                Return "Febrero"
            Case 3
                Return "Marzo"
            Case 4
                Return "Abril"
            Case 5
                Return "Mayo"
            Case 6
                Return "Junio"
            Case 7
                Return "Julio"
            Case 8
                Return "Agosto"
            Case 9
                Return "Septiembre"
            Case 10
                Return "Octubre"
            Case 11
                Return "Noviembre"
            Case 12
                Return "Diciembre"
        End Select
    End Function

    ''' <summary>
    ''' Appends MsgStr to the accumulated message with a "; " separator and ignores a blank MsgStr.
    ''' Example: starting from an empty MsgVar, adding "A" and then "B" leaves "A; B".
    ''' </summary>
    Private Sub MessageAdd(ByRef MsgVar As String, ByVal MsgStr As String)
        If Not String.IsNullOrWhiteSpace(MsgStr) Then
            If Not String.IsNullOrWhiteSpace(MsgVar) Then
                MsgVar &= "; "
            End If
            MsgVar &= MsgStr
        End If
    End Sub

    ''' <summary>
    ''' Replaces GridDataSource with a fresh table and returns it; columns added without a type are
    ''' String. IsValid holds 1 for rows that passed validation and 2 for rejected or failed ones,
    ''' IdgMaestra receives the saved id and ResultMessage the outcome text.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        GridDataSource = New DataTable
        GridDataSource.Columns.Add("Version")
        GridDataSource.Columns.Add("Origen")
        GridDataSource.Columns.Add("TipoComprobante")
        GridDataSource.Columns.Add("Folio")
        GridDataSource.Columns.Add("Serie")
        GridDataSource.Columns.Add("UUID")
        GridDataSource.Columns.Add("FechaTimbrado", GetType(Date))
        GridDataSource.Columns.Add("FechaFacturacion", GetType(Date))
        GridDataSource.Columns.Add("FechaPago", GetType(Date))
        GridDataSource.Columns.Add("RazonSocialEmisor")
        GridDataSource.Columns.Add("RazonSocialReceptor")
        GridDataSource.Columns.Add("RFCEmisor")
        GridDataSource.Columns.Add("RFCReceptor")
        GridDataSource.Columns.Add("FormaDePago")
        GridDataSource.Columns.Add("MetodoDePago")
        GridDataSource.Columns.Add("Moneda")
        GridDataSource.Columns.Add("TipoCambio", GetType(Double))
        GridDataSource.Columns.Add("Subtotal", GetType(Double))
        GridDataSource.Columns.Add("Iva", GetType(Double))
        GridDataSource.Columns.Add("Total", GetType(Double))
        GridDataSource.Columns.Add("Cancelado", GetType(Boolean))
        GridDataSource.Columns.Add("ClaveNomina")
        GridDataSource.Columns.Add("TipoNomina")
        GridDataSource.Columns.Add("PeriodicidadPago")
        GridDataSource.Columns.Add("PolizaGenerada", GetType(Boolean))
        GridDataSource.Columns.Add("FechaGeneracionPoliza", GetType(Date))
        GridDataSource.Columns.Add("Observaciones1")
        GridDataSource.Columns.Add("Observaciones2")
        GridDataSource.Columns.Add("Observaciones3")
        GridDataSource.Columns.Add("Observaciones4")
        GridDataSource.Columns.Add("Observaciones5")
        GridDataSource.Columns.Add("IsValid", GetType(Integer))
        GridDataSource.Columns.Add("Xml")
        GridDataSource.Columns.Add("Anio", GetType(Integer))
        GridDataSource.Columns.Add("Mes")
        GridDataSource.Columns.Add("Sucursal", GetType(Integer))
        GridDataSource.Columns.Add("IdgMaestra", GetType(Integer))
        GridDataSource.Columns.Add("ResultMessage")
        Return GridDataSource
    End Function

    ''' <summary>
    ''' Builds the grid table, binds it only when interactive, and loads branches from the
    ''' aud_sucursales book into SucursalLookUpEdit. With no such book or no rows the branch item is
    ''' hidden.
    ''' </summary>
    Private Sub LoadImportOptions()
        CreateSourceTable()

        If Not Me.IsAutomatic Then
            'El grid que contiene todo
            ValidatedFilesGridControl.DataSource = GridDataSource
        End If

        Dim objBookBal = New CLS_Book
        Dim objSucursalesBookDataset As CLS_BookDataset = Nothing
        'Cargamos las sucursales
        If objBookBal.ChkifBookExists("aud_sucursales") Then
            objSucursalesBookDataset = New CLS_BookDataset("aud_sucursales", "")
        End If
        If objSucursalesBookDataset IsNot Nothing AndAlso objSucursalesBookDataset.HeaderTable.Rows.Count > 0 Then
            SucursalLookUpEdit.Properties.DataSource = objSucursalesBookDataset.HeaderTable
            SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"
            ' Only a warning; the lookup is still bound, but the change handler refuses to import
            ' while this column is missing.
            If Not objSucursalesBookDataset.HeaderTable.Columns.Contains("ImportFilePath") AndAlso Not Me.IsAutomatic Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePath] en el book [Aud_Sucursales].")
            End If
            ' Setting EditValue fires SucursalLookUpEdit_EditValueChanged, which imports
            ' immediately; bEnableEvents is forced on so its guard does not skip the call. CDec
            ' throws if SucursalParam is not numeric.
            If SucursalParam IsNot Nothing Then
                bEnableEvents = True
                SucursalLookUpEdit.EditValue = CDec(SucursalParam)
                End
            End If
        Else
            SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

    End Sub

    ''' <summary>
    ''' Fetches pending records from the external table page by page and imports them one at a time.
    ''' Each page runs the same filtered query again, so the loop only ends through Exit Do when a
    ''' page comes back empty, or through an exception. Errors are rethrown wrapped with their stack
    ''' trace, and the wait form is closed in every case.
    ''' </summary>
    Private Sub GetComprobantesFromExternalDB()
        Try
            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption("Espere un momento.")
            SplashScreenManager2.SetWaitFormDescription("Preparando datos iniciales...")


            Dim oZalrevikMaestraDAL As New CLS_gMaestraDAL()


            SetProgramMessage("Obteniendo información de la base de datos...")
            Dim oZalrevikSql_BAL As CLS_InterfazSql_BAL = New CLS_InterfazSql_BAL With {.ConnectionString = ConnectionString}

            'Obtenemos el nombre de la columna que tiene asignado el UUID para obtener los registros de importación.
            Dim uuid_field As String = CLS_InterfazSql_BAL.FindBindingField(BindingFieldsInfo, "UUID")

            Dim observaciones3_field As String = CLS_InterfazSql_BAL.FindBindingField(BindingFieldsInfo, "Observaciones3")

            'Preparamos el filtro de fechas.

            'Find date binding field.
            Dim datefield As String = String.Empty
            ' Index 1 filters on FechaTimbrado; any other index, including -1 when nothing is
            ' selected, filters on FechaFacturacion.
            Dim selectedfield = Me.FieldDateComboBoxEdit.SelectedIndex
            If selectedfield = 1 Then
                'FechaTimbrado
                datefield = CLS_InterfazSql_BAL.FindBindingField(BindingFieldsInfo, "FechaTimbrado")
            Else
                'FechaFacturación
                datefield = CLS_InterfazSql_BAL.FindBindingField(BindingFieldsInfo, "FechaFacturacion")
            End If

            'Set date range values.
            Dim stdt As Date = StartDateDateEdit.DateTime
            Dim enddt As Date = EndDateDateEdit.DateTime
            Dim datefilter As String = String.Empty

            ' An empty result from GetFilterByDateRange means no date restriction, and nothing is
            ' appended to the filter.
            datefilter = CLS_InterfazSql_BAL.GetFilterByDateRange(datefield, stdt, enddt)
            ' Example: with UUID mapped to column U, Observaciones3 to column O and a date clause
            ' D, the filter reads rtrim(isnull(U,'')) <> '' and rtrim(isnull(O,'')) = '' and D, so
            ' only records with a UUID and an empty Observaciones3 are fetched.
            If Not String.IsNullOrEmpty(datefilter) Then datefilter = $"and {datefilter}"

            'Solo buscamos registros que aun no se han importado.
            Dim filter As String = $"rtrim(isnull({uuid_field},'')) <> '' and rtrim(isnull({observaciones3_field},'')) = '' {datefilter}"

            ' Page size is 10000 rows unless the debug file sets ZalrevikWellarioSqlTop to a
            ' positive number; a value of 250 gives pages of 250, while 0 or a negative value
            ' keeps 10000.
            Dim gridtop As Integer = 10000
            Dim topoption = GetDebugOptionValue("ZalrevikWellarioSqlTop", GetType(Integer))
            If topoption IsNot Nothing AndAlso topoption > 0 Then gridtop = topoption

            Dim regsprocessed As Integer
            ' Counted once before paging and used only for the "n de total" progress text, while
            ' regsprocessed keeps growing across pages.
            Dim totalregs As Integer = oZalrevikSql_BAL.GetTotalRegisters(ServerConfigInfo.TableName, filter)
            Dim isLastPage As Boolean = False
            Do While (Not isLastPage)
                Dim oDT_ExternalTable As DataTable = Nothing
                Try
                    SplashScreenManager2.SetWaitFormCaption("Cargando comprobantes")
                    SetProgramMessage("Cargando comprobantes...")
                    oDT_ExternalTable = oZalrevikSql_BAL.GetComprobantes(ServerConfigInfo.TableName, BindingFieldsInfo, filter, gridtop)

                    ' An empty page ends the import. Exit Do still runs the Finally below, so
                    ' DeleteProcessed is called once more.
                    If oDT_ExternalTable Is Nothing OrElse Not oDT_ExternalTable.Rows.Count > 0 Then
                        Exit Do
                    Else
                        Try
                            ' The empty Catch covers a grid with no DataTable bound, as in
                            ' automatic mode. In interactive mode the bound table is
                            ' GridDataSource, so each page starts with an empty grid.
                            TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Clear()
                        Catch
                        End Try
                    End If

                    Dim importFailBAL As New CLS_gImportFail_BAL

                    'Iteramos a través los registros obtenidos de la tabla externa para importarlos.
                    SplashScreenManager2.SetWaitFormCaption("Importando comprobantes")
                    SetProgramMessage("Importando comprobantes...")
                    Dim reccounter = 1
                    ' Grid position of this page's first record, used to move the focus along as
                    ' records are processed.
                    Dim gridcounter = GridDataSource.Rows.Count
                    For Each row As DataRow In oDT_ExternalTable.Rows
                        Dim gridrow As DataRow = Nothing
                        Try
                            gridrow = ImportToSourceTable(row)

                            ' A rejected row is turned into an exception so it takes the same
                            ' failure path as an import error; the String-to-number comparison is
                            ' late bound.
                            If gridrow IsNot Nothing AndAlso gridrow("IsValid").ToString.Trim = 2 Then
                                Throw New Exception(gridrow("ResultMessage").ToString.Trim)
                            End If

                            ' Import records save failures by setting IsValid to 2 on the row
                            ' instead of throwing, hence the same check again below.
                            ImportComprobante(gridrow, reccounter)

                            If gridrow IsNot Nothing AndAlso gridrow("IsValid").ToString.Trim = 2 Then
                                Throw New Exception(gridrow("ResultMessage").ToString.Trim)
                            End If

                        Catch ex As Exception
                            Try
                                'Si no se pudo importar, agregamos el registro de falla.

                                Dim oImportFail = New CLS_gImportFail_Info
                                ' The failure entry takes its values from the external row, not
                                ' the grid row, so it can be filled even when ImportToSourceTable
                                ' returned no row. The message goes through StringLimit with a
                                ' limit of 500 before it is stored and sent back.
                                oImportFail.UUID = row("UUID")
                                oImportFail.Serie = row("Serie")
                                oImportFail.Folio = row("Folio")
                                oImportFail.Mensaje = StringLimit(ex.Message, 500, "...")
                                importFailBAL.Save(oImportFail)

                                ' The external status is written with the failure message; for
                                ' save failures Import has already written its own message once.
                                ActualizarEstatusImportacionCliente(oImportFail.UUID, oImportFail.Mensaje)

                            Catch ex2 As Exception
                                ' If logging the failure fails as well, the reason is appended to
                                ' the grid row so it stays visible.
                                If gridrow IsNot Nothing Then
                                    gridrow("ResultMessage") = $"{gridrow("ResultMessage")}; {ex2.Message}"
                                End If
                            End Try
                        End Try
                        If Not Me.IsAutomatic Then
                            ' Moves the grid focus to the record just handled; the DoEvents call
                            ' below lets the grid repaint and the UI respond between records.
                            ValidateFiles1GridView.FocusedRowHandle = gridcounter
                        End If
                        gridcounter += 1
                        reccounter += 1
                        regsprocessed += 1
                        SplashScreenManager2.SetWaitFormDescription($"{regsprocessed} de {totalregs}")
                        If Not Me.IsAutomatic Then System.Windows.Forms.Application.DoEvents()
                    Next
                Catch ex As Exception
                    Throw ex
                Finally
                    Try
                        ' Runs after every page, whether it succeeded or failed, with the external
                        ' column mapped to Observaciones3; errors here are ignored so this cleanup
                        ' never replaces the page's own outcome.
                        Dim preIdColumnName As String = CLS_InterfazSql_BAL.FindBindingField(BindingFieldsInfo, "Observaciones3")
                        oZalrevikSql_BAL.DeleteProcessed(ServerConfigInfo.TableName, preIdColumnName)
                    Catch
                    End Try
                    If oDT_ExternalTable IsNot Nothing Then
                        oDT_ExternalTable.Dispose()
                    End If
                End Try
                isLastPage = (oDT_ExternalTable Is Nothing OrElse Not oDT_ExternalTable.Rows.Count > 0)
            Loop
        Catch ex As Exception
            ' Wraps any failure with its stack trace; the search handler shows this text only when
            ' not in automatic mode.
            Throw New Exception($"{ex.Message}: {vbCrLf}{ex.StackTrace}")

        Finally
            SetProgramMessage(String.Empty)
            If SplashScreenManager2.IsSplashFormVisible Then
                SplashScreenManager2.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies one external record into a new GridDataSource row and validates it. Soft problems are
    ''' collected with MessageAdd and the row is still added; a missing FechaTimbrado or
    ''' FechaFacturacion throws, and the Catch adds the row with just that message. Finally sets
    ''' IsValid to 2 whenever ResultMessage is not blank. Blank numeric and flag fields are written
    ''' back as 0 into the external row itself.
    ''' </summary>
    Private Function ImportToSourceTable(ByVal ComprobanteRow As DataRow) As DataRow
        Dim gridrow As DataRow = Nothing
        Try
            Dim errormessage As String = String.Empty

            gridrow = GridDataSource.NewRow

            If String.IsNullOrWhiteSpace(ComprobanteRow("Version").ToString.Trim) Then
                MessageAdd(errormessage, "No se recibió la versión del comprobante")
            Else
                ' Only versions 2.2, 3.2 and 3.3 are accepted, the same three that Import
                ' dispatches on.
                If ComprobanteRow("Version") <> "2.2" AndAlso ComprobanteRow("Version") <> "3.2" AndAlso ComprobanteRow("Version") <> "3.3" Then
                    MessageAdd(errormessage, $"No es posible importar un comprobante con la versión <{ComprobanteRow("Version").ToString}>")
                End If
            End If
            gridrow("Version") = ComprobanteRow("Version").ToString.Trim

            ' Folio must be numeric; Serie is copied without any check.
            If String.IsNullOrWhiteSpace(ComprobanteRow("Folio").ToString) OrElse Not IsNumeric(ComprobanteRow("Folio").ToString) Then
                MessageAdd(errormessage, "El número de Folio no es válido")
            End If
            gridrow("Folio") = ComprobanteRow("Folio").ToString
            gridrow("Serie") = ComprobanteRow("Serie").ToString


            If String.IsNullOrWhiteSpace(ComprobanteRow("UUID").ToString) Then
                MessageAdd(errormessage, "No se recibió el UUID")
            End If
            gridrow("UUID") = ComprobanteRow("UUID").ToString


            ' These two dates are hard requirements: unlike the other checks they stop the mapping
            ' instead of being collected.
            If String.IsNullOrWhiteSpace(ComprobanteRow("FechaTimbrado").ToString.Trim) Then
                Throw New Exception("Falta la fecha de timbrado")
            End If
            gridrow("FechaTimbrado") = ComprobanteRow("FechaTimbrado")


            If String.IsNullOrWhiteSpace(ComprobanteRow("FechaFacturacion").ToString.Trim) Then
                Throw New Exception("Falta la fecha de facturación")
            End If
            gridrow("FechaFacturacion") = ComprobanteRow("FechaFacturacion")


            If Not String.IsNullOrWhiteSpace(ComprobanteRow("FechaPago").ToString.Trim) Then
                gridrow("FechaPago") = ComprobanteRow("FechaPago")
            End If

            gridrow("RazonSocialEmisor") = ComprobanteRow("RazonSocialEmisor").ToString
            gridrow("RazonSocialReceptor") = ComprobanteRow("RazonSocialReceptor").ToString

            If String.IsNullOrWhiteSpace(ComprobanteRow("RFCEmisor").ToString) Then
                MessageAdd(errormessage, "No se recibió el RFC del Emisor")
            End If
            gridrow("RFCEmisor") = ComprobanteRow("RFCEmisor").ToString

            If String.IsNullOrWhiteSpace(ComprobanteRow("RFCReceptor").ToString) Then
                MessageAdd(errormessage, "No se recibió el RFC del Receptor")
            End If
            gridrow("RFCReceptor") = ComprobanteRow("RFCReceptor").ToString

            If String.IsNullOrWhiteSpace(ComprobanteRow("FormaDePago").ToString) Then
                MessageAdd(errormessage, "No se recibió la Forma de Pago")
            End If
            gridrow("FormaDePago") = ComprobanteRow("FormaDePago").ToString

            If String.IsNullOrWhiteSpace(ComprobanteRow("MetodoDePago").ToString) Then
                MessageAdd(errormessage, "No se recibió el Método de pago")
            End If
            gridrow("MetodoDePago") = ComprobanteRow("MetodoDePago").ToString


            If String.IsNullOrWhiteSpace(ComprobanteRow("Moneda").ToString) Then
                MessageAdd(errormessage, "No se recibió el Tipo de Moneda")
            End If
            gridrow("Moneda") = ComprobanteRow("Moneda").ToString


            gridrow("ClaveNomina") = ComprobanteRow("ClaveNomina").ToString
            ' Copied as is, so a DBNull value stays DBNull.
            gridrow("PeriodicidadPago") = ComprobanteRow("PeriodicidadPago")
            If Not String.IsNullOrWhiteSpace(ComprobanteRow("FechaGeneracionPoliza").ToString.Trim) Then
                gridrow("FechaGeneracionPoliza") = ComprobanteRow("FechaGeneracionPoliza")
            End If

            gridrow("Observaciones1") = ComprobanteRow("Observaciones1").ToString
            gridrow("Observaciones2") = ComprobanteRow("Observaciones2").ToString
            gridrow("Observaciones3") = ComprobanteRow("Observaciones3").ToString
            gridrow("Observaciones4") = ComprobanteRow("Observaciones4").ToString
            gridrow("Observaciones5") = ComprobanteRow("Observaciones5").ToString


            ' Provisional; Finally changes it to 2 if any message was collected.
            gridrow("IsValid") = 1
            gridrow("Xml") = String.Empty
            gridrow("Sucursal") = 0

            ' Blank values become 0 in the source row first, so the typed Double columns never
            ' receive an empty string.
            If String.IsNullOrWhiteSpace(ComprobanteRow("TipoCambio").ToString) Then
                ComprobanteRow("TipoCambio") = 0
            End If
            gridrow("TipoCambio") = ComprobanteRow("TipoCambio")
            If String.IsNullOrWhiteSpace(ComprobanteRow("Subtotal").ToString) Then
                ComprobanteRow("Subtotal") = 0
            End If
            gridrow("Subtotal") = ComprobanteRow("Subtotal")
            If String.IsNullOrWhiteSpace(ComprobanteRow("Iva").ToString) Then
                ComprobanteRow("Iva") = 0
            End If
            gridrow("Iva") = ComprobanteRow("Iva")
            If String.IsNullOrWhiteSpace(ComprobanteRow("Total").ToString) Then
                ComprobanteRow("Total") = 0
            End If
            gridrow("Total") = ComprobanteRow("Total")
            ' CBool on the text accepts "True"/"False" as well as numeric text; a blank value
            ' becomes 0 and therefore False.
            If String.IsNullOrWhiteSpace(ComprobanteRow("Cancelado").ToString) Then
                ComprobanteRow("Cancelado") = 0
            End If
            gridrow("Cancelado") = CBool(ComprobanteRow("Cancelado").ToString)
            If String.IsNullOrWhiteSpace(ComprobanteRow("PolizaGenerada").ToString) Then
                ComprobanteRow("PolizaGenerada") = 0
            End If
            ' Any non-zero value counts as generated; for example 1 gives True, while a blank
            ' becomes 0 and gives False.
            gridrow("PolizaGenerada") = (ComprobanteRow("PolizaGenerada") <> 0)

            'Creamos el objeto de Configuraciones Generales de eFacturas para saber cuál es la fecha de la codificación del folio.
            Dim objGeneralConfigInfo = New CLS_GeneralConfigDAL().GetEntityObjects
            ' The general eFactura settings decide which date supplies Anio and Mes: "Fecha de
            ' Timbrado" uses the stamping date, any other value the invoice date. Example: a March
            ' invoice date gives Mes "Marzo". With no settings both columns stay DBNull.
            If objGeneralConfigInfo IsNot Nothing Then
                If objGeneralConfigInfo.TipoFecha = "Fecha de Timbrado" Then
                    gridrow("Anio") = Year(ComprobanteRow("FechaTimbrado"))
                    gridrow("Mes") = MesEsp(Month(CDate(ComprobanteRow("FechaTimbrado"))))
                Else
                    gridrow("Anio") = Year(ComprobanteRow("FechaFacturacion"))
                    gridrow("Mes") = MesEsp(Month(ComprobanteRow("FechaFacturacion")))
                End If
            End If

            'Detectamos el origen del comprobante, si el Origen viene vacio el comprobante no se importará. 
            If Not String.IsNullOrWhiteSpace(ComprobanteRow("Origen").ToString) Then
                ' Codes are compared in upper case; N and R both map to Recibos de Nómina, the
                ' text importar_comprobante_33 tests for. A blank or unknown code rejects the
                ' record.
                Select Case ComprobanteRow("Origen").ToString.ToUpper
                    Case "C"
                        gridrow("Origen") = "Clientes"
                    Case "P"
                        gridrow("Origen") = "Proveedores"
                    Case "N", "R"
                        gridrow("Origen") = "Recibos de Nómina"
                    Case Else
                        'El valor del origen es requerido.
                        MessageAdd(errormessage, "El origen del comprobante no tiene el valor esperado: C-Clientes, P-Proveedores, N-Recibos de Nómina.")
                End Select
            Else
                'El valor del origen es requerido.
                MessageAdd(errormessage, "El origen del comprobante no tiene el valor esperado: C-Clientes, P-Proveedores, N-Recibos de Nómina.")
            End If

            'Detectamos el tipo de comprobante si viene el tipo vacio el comprobante no se importará.
            If Not String.IsNullOrWhiteSpace(ComprobanteRow("TipoComprobante").ToString) Then
                ' External codes IN, EG, PY and TR are stored as the names of the
                ' c_TipoDeComprobante members I, E, P and T; anything else rejects the record.
                Select Case ComprobanteRow("TipoComprobante").ToString.ToUpper
                    Case "IN"
                        gridrow("TipoComprobante") = cfdv3_3.c_TipoDeComprobante.I.ToString
                    Case "EG"
                        gridrow("TipoComprobante") = cfdv3_3.c_TipoDeComprobante.E.ToString
                    Case "PY"
                        gridrow("TipoComprobante") = cfdv3_3.c_TipoDeComprobante.P.ToString
                    Case "TR"
                        gridrow("TipoComprobante") = cfdv3_3.c_TipoDeComprobante.T.ToString
                    Case Else
                        MessageAdd(errormessage, "El tipo de comprobante no tiene el valor esperado: IN-Ingreso, EG-Egreso, PY-Pago, TR-Traslado.")
                End Select
            Else
                MessageAdd(errormessage, "El tipo de comprobante no tiene el valor esperado: IN-Ingreso, EG-Egreso, PY-Pago, TR-Traslado.")
            End If


            'Detectamos el tipo de nómina, si el Tipo de nómina no es conocido, el comprobante no se importará.
            If Not String.IsNullOrWhiteSpace(ComprobanteRow("TipoNomina").ToString) Then
                ' A blank TipoNomina is allowed; a value is trimmed and upper-cased and must be
                ' the one-letter code or the full word for ordinaria or extraordinaria.
                Select Case ComprobanteRow("TipoNomina").ToString.ToUpper.Trim
                    Case "O", "ORDINARIA"
                        gridrow("TipoNomina") = "Ordinaria"
                    Case "E", "EXTRAORDINARIA"
                        gridrow("TipoNomina") = "Extraordinaria"
                    Case Else
                        MessageAdd(errormessage, "El tipo de nómina no tiene el valor esperado: O-Ordinaria, E-Extraordinaria.")
                End Select
            End If
            gridrow("IdgMaestra") = 0
            gridrow("ResultMessage") = errormessage
            GridDataSource.Rows.Add(gridrow)

        Catch ex As Exception
            ' gridrow is Nothing only if NewRow itself failed; UUID, Serie and Folio are copied so
            ' the row still shows which record was rejected.
            If gridrow Is Nothing Then
                gridrow = GridDataSource.NewRow
                'Debemos mandar el UUID, serie y folio, pues el registro se va a eliminar.
                gridrow("UUID") = ComprobanteRow("UUID").ToString.Trim
                gridrow("Serie") = ComprobanteRow("Serie").ToString.Trim
                gridrow("Folio") = ComprobanteRow("Folio").ToString.Trim
            End If
            gridrow("ResultMessage") = ex.Message
            GridDataSource.Rows.Add(gridrow)
        Finally
            ' Runs on every path, so any collected or thrown message forces IsValid to 2.
            If gridrow IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(gridrow("ResultMessage").ToString) Then gridrow("IsValid") = 2
        End Try
        Return gridrow
    End Function

    ''' <summary>
    ''' Chooses the target database by matching the company connections against RFCEmisor and
    ''' RFCReceptor. With no match the record is imported once with the current connection;
    ''' otherwise it goes to the issuer's database first and then to the receiver's, so a record
    ''' whose two RFCs are both configured is saved twice. The global connection string is restored
    ''' afterwards.
    ''' </summary>
    Private Sub ImportComprobante(ByVal Row As DataRow, ByVal Counter As Integer)
        ' Saved before any change, because gMaestraSave opens its transaction on whatever the
        ' global connection string holds at the moment it runs.
        Dim sysConString = [GLOBAL].CONFIG.SystemConnectionString
        'Verificamos si la empresa tiene configuradas sucursales o si tiene más de una compañía.
        'Si no tiene configuradas sucursales se hará la importación por la cadena predeterminada.
        Dim oCompConBAL As New CLS_ComConBAL
        Dim itemsCC As New List(Of CLS_CompConInfo)
        Dim SysCnEmisor As String = ""
        Dim SysCnReceptor As String = ""
        Try
            itemsCC = oCompConBAL.GetEntityObjects
            ' A failure loading the company connections is passed on to the caller, so the record
            ' is logged as failed instead of going to the default connection.
            For Each item As CLS_CompConInfo In itemsCC
                'Obtenemos la cadena de conexión del emisor
                If item.RFC = Row("RFCEmisor") Then
                    ' When several entries share an RFC, the last one in the list wins.
                    SysCnEmisor = item.Conn
                End If
                'Obtenemos la cadena de conexión del receptor
                If item.RFC = Row("RFCReceptor") Then
                    SysCnReceptor = item.Conn
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
        'Si no se encontro en la configuración ninguna de las dos RFCS se toma la cadena predeterminada
        If SysCnEmisor = "" AndAlso SysCnReceptor = "" Then
            ' No configured company matched either RFC, so the current connection is used and both
            ' blocks below are skipped.
            Import(Row, Counter)
        End If
        Try
            'Siempre se intentara importar a la cadena configurada del emisor primero
            If SysCnEmisor <> "" Then
                ' The global string has to be switched before Import because gMaestraSave reads it
                ' at call time.
                [GLOBAL].CONFIG.SystemConnectionString = SysCnEmisor
                Import(Row, Counter)
            End If
            'Por último, se intentara importar a la cadena configurada del receptor.
            If SysCnReceptor <> "" Then
                [GLOBAL].CONFIG.SystemConnectionString = SysCnReceptor
                Import(Row, Counter)
            End If
        Finally
            ' Regresamos la cadena de conexión a la original
            [GLOBAL].CONFIG.SystemConnectionString = sysConString
        End Try
    End Sub

    ''' <summary>
    ''' Saves one validated row into the current system database and writes the outcome to the
    ''' external table. Only rows with IsValid 1 are saved; errors are caught and stored as
    ''' ResultMessage with IsValid 2 instead of being rethrown. The status update in Finally runs on
    ''' every call, including skipped rows, so each target database adds one status write.
    ''' </summary>
    Private Sub Import(ByVal Row As DataRow, ByVal Counter As Integer)
        Dim oZalrevikMaestraBal As New CLS_gMaestraBAL()
        Try

            If Not IsDBNull(Row("IsValid")) AndAlso Row("IsValid").ToString() = 1 Then
                ' Placeholder text, replaced by the importer's result text or by a caught
                ' exception message.
                Row("ResultMessage") = "Procesando.."
                If Not Me.IsAutomatic Then ValidatedFilesGridControl.Refresh()

                ' Version text is compared numerically against 2.2, 3.2 and 3.3 through late
                ' binding; any other value falls through without saving.
                Select Case Row("Version")
                    Case 2.2
                        importar_comprobante_22(Row, oZalrevikMaestraBal)
                    Case 3.2
                        importar_comprobante_32(Row, oZalrevikMaestraBal)
                    Case 3.3
                        importar_comprobante_33(Row, oZalrevikMaestraBal)
                End Select
            End If

        Catch ex As Exception
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
        Finally
            Try
                ActualizarEstatusImportacionCliente(Row("UUID").ToString.Trim, Row("ResultMessage"))
            Catch ex As Exception
                ' A failed status write is appended to the existing message instead of replacing
                ' it.
                Row("ResultMessage") = String.Format("{0}: {1}", Row("ResultMessage"), ex.Message)
            End Try
            If Not Me.IsAutomatic Then ValidateFiles1GridView.FocusedRowHandle = Counter - 2
        End Try

    End Sub

    ''' <summary>
    ''' Builds the gMaestra object from the row, looks up any stored ID for the UUID, copies the
    ''' cancel and policy fields when present, and saves. Example: a UUID already stored with ID 15
    ''' sets toUpdate, giving "Importado ok (Actualizado)"; a new UUID gives just "Importado ok".
    ''' </summary>
    Private Sub importar_comprobante_22(ByVal Row As DataRow, ByVal gMaestraBal As CLS_gMaestraBAL)

        Dim objInfo As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)

        If objInfo Is Nothing Then
            Throw New Exception("No he podido crear el objeto gMaestraInfo")
        End If
        ' A positive ID means the UUID is already stored; the ID travels in objInfo to the save
        ' and here only changes the result text.
        objInfo.ID = gMaestraBal.GetComprobanteId(Row("UUID").ToString)
        Dim toUpdate As Boolean = (objInfo.ID > 0)

        With objInfo
            ' Each field is copied only when present, so a blank cell leaves whatever
            ' CreategMaestraObject set.
            If Not String.IsNullOrWhiteSpace(Row("Cancelado").ToString) Then
                .Cancelado = Row.Item("Cancelado")
            End If

            If Not String.IsNullOrWhiteSpace(Row("PolizaGenerada").ToString) Then
                .PolizaGenerada = Row.Item("PolizaGenerada")
            End If

            If Not String.IsNullOrWhiteSpace(Row("FechaGeneracionPoliza").ToString) Then
                .FechaGeneracionPoliza = Row.Item("FechaGeneracionPoliza")
            End If

        End With

        Dim newId = gMaestraSave(objInfo, gMaestraBal, Row)

        ' A zero or negative id leaves ResultMessage at the placeholder text set by Import.
        If newId > 0 Then
            Row("ResultMessage") = "Importado ok" & If(toUpdate, $" (Actualizado)", String.Empty)
            Row("IdgMaestra") = newId
        End If

    End Sub


    ''' <summary>
    ''' Same steps as the 2.2 importer: build the object, look up any stored ID by UUID, copy the
    ''' cancel and policy fields when present, and save.
    ''' </summary>
    Private Sub importar_comprobante_32(ByVal Row As DataRow, ByVal gMaestraBal As CLS_gMaestraBAL)

        Dim objInfo As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)

        If objInfo Is Nothing Then
            Throw New Exception("No he podido crear el objeto gMaestraInfo")
        End If
        objInfo.ID = gMaestraBal.GetComprobanteId(Row("UUID").ToString)
        Dim toUpdate As Boolean = (objInfo.ID > 0)

        With objInfo
            If Not String.IsNullOrWhiteSpace(Row("Cancelado").ToString) Then
                .Cancelado = Row.Item("Cancelado")
            End If

            If Not String.IsNullOrWhiteSpace(Row("PolizaGenerada").ToString) Then
                .PolizaGenerada = Row.Item("PolizaGenerada")
            End If

            If Not String.IsNullOrWhiteSpace(Row("FechaGeneracionPoliza").ToString) Then
                .FechaGeneracionPoliza = Row.Item("FechaGeneracionPoliza")
            End If

        End With

        Dim newId = gMaestraSave(objInfo, gMaestraBal, Row)
        If newId > 0 Then
            Row("ResultMessage") = "Importado ok" & If(toUpdate, $" (Actualizado)", String.Empty)
            Row("IdgMaestra") = newId
        End If

    End Sub

    ''' <summary>
    ''' Version 3.3 branches by kind: payroll receipts also copy ClaveNomina, TipoNomina, FechaPago
    ''' and PeriodicidadPago; records whose TipoComprobante is "pago" are marked valid before
    ''' saving; all others save as built. Every branch sets the same result text and IdgMaestra.
    ''' </summary>
    Private Sub importar_comprobante_33(ByVal Row As DataRow, ByVal gMaestraBal As CLS_gMaestraBAL)

        Dim objInfo As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)

        If objInfo Is Nothing Then
            Throw New Exception("No he podido crear el objeto gMaestraInfo")
        End If

        'Obtenemos el ID del comprobante sí ya existe. para saber que solo habrá que actualizar.
        objInfo.ID = gMaestraBal.GetComprobanteId(Row("UUID").ToString)
        Dim toUpdate As Boolean = (objInfo.ID > 0)

        With objInfo
            If Not String.IsNullOrWhiteSpace(Row("Cancelado").ToString) Then
                .Cancelado = Row.Item("Cancelado")
            End If

            If Not String.IsNullOrWhiteSpace(Row("PolizaGenerada").ToString) Then
                .PolizaGenerada = Row.Item("PolizaGenerada")
            End If

            If Not String.IsNullOrWhiteSpace(Row("FechaGeneracionPoliza").ToString) Then
                .FechaGeneracionPoliza = Row.Item("FechaGeneracionPoliza")
            End If

        End With

        ' The text compared here is the one ImportToSourceTable writes into Origen for the N and R
        ' codes.
        If objInfo.Origen = "Recibos de Nómina" Then
            With objInfo
                .ClaveNomina = Row.Item("ClaveNomina").ToString
                .TipoNomina = Row.Item("TipoNomina").ToString
                ' FechaPago is optional in the grid, so it is copied only when present.
                If Not String.IsNullOrWhiteSpace(Row("FechaPago").ToString) Then
                    .FechaPago = Row.Item("FechaPago")
                End If
                .PeriodicidadPago = Row.Item("PeriodicidadPago").ToString
            End With

            Dim newId = gMaestraSave(objInfo, gMaestraBal, Row)
            If newId > 0 Then
                Row("ResultMessage") = "Importado ok" & If(toUpdate, $" (Actualizado)", String.Empty)
                Row("IdgMaestra") = newId
            End If

        ElseIf objInfo.TipoComprobante = "pago" Then
            objInfo.IsValid = True
            Dim newId = gMaestraSave(objInfo, gMaestraBal, Row)
            If newId > 0 Then
                Row("ResultMessage") = "Importado ok" & If(toUpdate, $" (Actualizado)", String.Empty)
                Row("IdgMaestra") = newId
            End If

        Else

            Dim newId = gMaestraSave(objInfo, gMaestraBal, Row)
            If newId > 0 Then
                Row("ResultMessage") = "Importado ok" & If(toUpdate, $" (Actualizado)", String.Empty)
                Row("IdgMaestra") = newId
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes a status text for one UUID to the external table through the column mapping, using
    ''' the external ConnectionString rather than the system one. Callers pass either the import
    ''' result or the failure message.
    ''' </summary>
    Private Sub ActualizarEstatusImportacionCliente(ByVal UUID As String, ByVal Estatus As String)
        Dim zalrevikSql_BAL As New CLS_InterfazSql_BAL With {.ConnectionString = ConnectionString}
        zalrevikSql_BAL.UpdateExternalImportationStatus(ServerConfigInfo.TableName, BindingFieldsInfo, UUID, Estatus)
    End Sub

    ''' <summary>
    ''' Saves the master record, its observaciones and the removal of any earlier failure entry in
    ''' one transaction on the current system connection, so either all three take effect or none
    ''' do. Returns the id from gMaestraBal.Save; on any error the transaction is rolled back and
    ''' the exception goes back to Import, which records it on the row.
    ''' </summary>
    Private Function gMaestraSave(gMaestraInfo As CLS_gMaestraInfo, gMaestraBal As CLS_gMaestraBAL, Row As DataRow) As Integer
        Dim cmd As New CLS_SqlCommandWithTransaction([GLOBAL].CONFIG.SystemConnectionString)
        Try
            Dim newId As Integer = gMaestraBal.Save(gMaestraInfo, Nothing, cmd)

            Dim gMaestraObservacionesBal As New CLS_gMaestraObservaciones_BAL
            Dim gMaestraObservacionesInfo As New CLS_gMaestraObservaciones_Info
            ' The existing observaciones Id for this UUID is looked up inside the same transaction
            ' before the save.
            gMaestraObservacionesInfo.Id = gMaestraObservacionesBal.GetObservacionesId(gMaestraInfo.uuid, cmd)
            gMaestraObservacionesInfo.UUID = gMaestraInfo.uuid
            gMaestraObservacionesInfo.Observaciones1 = Row.Item("Observaciones1").ToString
            gMaestraObservacionesInfo.Observaciones2 = Row.Item("Observaciones2").ToString
            gMaestraObservacionesInfo.Observaciones3 = Row.Item("Observaciones3").ToString
            gMaestraObservacionesInfo.Observaciones4 = Row.Item("Observaciones4").ToString
            gMaestraObservacionesInfo.Observaciones5 = Row.Item("Observaciones5").ToString
            gMaestraObservacionesBal.Save(gMaestraObservacionesInfo, cmd)

            'Si se lograron guardar los datos, entonces quitamos o depuramos de la tabla de fallidos, si es que este 
            'UUID o palabra clave se había guardado ahí.
            If newId > 0 Then
                ' A successful save clears any failure entry an earlier run logged for this UUID.
                Dim failBAL = New CLS_gImportFail_BAL
                failBAL.DeleteByUUID(gMaestraInfo.uuid, cmd)
            End If

            cmd.CommitTransaction()
            ' Assigning to the function name sets the return value only after the commit, so an id
            ' is returned only for committed data.
            gMaestraSave = newId
        Catch ex As Exception
            cmd.RollBackTransaction()
            Throw ex
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' This reads key=value lines from LorvavexDebug.txt, resolved against the current directory.
    ''' The first matching key wins. For example, "ZalrevikWellarioSqlTop=500" returns 500. A line
    ''' whose value fails to convert is skipped, and with no file or no match it returns Nothing.
    ''' </summary>
    Function GetDebugOptionValue(ByVal DebugOption As String, ByVal ValueType As Type) As Object
        Try
            If File.Exists("LorvavexDebug.txt") Then
                Dim debugLines As String() = File.ReadAllLines("LorvavexDebug.txt")
                For i As Integer = 0 To debugLines.Length - 1
                    Try
                        ' Split breaks on every "=", so "Key=a=b" yields the value "a" and drops
                        ' the rest; lines without "=" are skipped.
                        Dim optionKeys As String() = debugLines(i).Split("="c)
                        If optionKeys.Length > 1 Then
                            ' Both sides are trimmed before comparing, so spaces around the key or
                            ' the "=" still match.
                            If optionKeys(0).Trim = DebugOption.Trim Then
                                Return CTypeDynamic(optionKeys(1).Trim, ValueType)
                            End If
                        End If
                    Catch
                    End Try
                Next

            End If
        Catch
        End Try
        Return Nothing
    End Function


#End Region

End Class
