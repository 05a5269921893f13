' Edits two settings files for an external SQL Server import: the connection and column mapping
' kept under ConfigKey in ExternalServerConfig.xml, and a list of company RFC and project id pairs
' in MultiEmpresaConfig.xml. On load, FillControls reads the saved entry and queries the server in
' order for databases, then tables, then columns, so each list is filled before its saved value is
' set. Picking a database or table reloads the lists below it and resets the mapping grid. Saving
' checks the form, merges the controls into a freshly loaded config through ReadControls and
' writes it; the Ok button instead appends one pair and rewrites the multi-company file at once.
' The shared Load functions let other code read the saved entry without opening the form.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.IO
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer

Public Class xGDC460010
    ''' <summary>
    ''' Relative name, so the file is resolved against the process working directory by the config
    ''' class; it holds entries of several screens, told apart by key.
    ''' </summary>
    Public Const FileConfigName As String = "ExternalServerConfig.xml"
    ''' <summary>
    ''' Key of this screen's server entry and binding set inside the shared file; used as Key,
    ''' ConfigKey and FunctionName alike.
    ''' </summary>
    Public Const ConfigKey As String = "ZalrevikDefaultImport"

    'Configuración del servidor. Almacena la configuración y los BindingFields.
    Private ServerConfig As CLS_ExternalTable_Info

#Region "Events and Methods"
    ''' <summary>
    ''' bStart and bEnableEvents are shared guard flags: events stay off until loading ends, and any
    ''' error while filling is shown, not rethrown, so the form still opens.
    ''' </summary>
    Private Sub xGDC460010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not bStart Then Exit Sub
        bStart = True
        Me.Cursor = Cursors.WaitCursor
        Try
            FormNameBarStaticItem.Caption = Name
            FillControls()
            ' The project grid is bound straight to the loaded list, so Ok can cast DataSource
            ' back to that list and append to it.
            ProjectsGridControl.DataSource = CargarConfiguracionMultiempresa()
        Catch ex As Exception
            MessageBox.Show(String.Format("xGDC460010_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            bStart = False
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Verification runs only when all five fields, database and table included, are set and a
    ''' connection to master succeeds; the database list is then reloaded from the server.
    ''' </summary>
    Private Sub VerifySimpleButton_Click(sender As Object, e As EventArgs) Handles VerifySimpleButton.Click
        If FormIsValid() AndAlso CheckConnection() Then
            GetDataBases()
            MessageBox.Show(String.Format("La conexión se establecio correctamente."),
                            "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' bEnableEvents is cleared for the whole handler so a second click during the save does
    ''' nothing; Finally restores it even when saving throws.
    ''' </summary>
    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Moving focus to the ribbon takes it off the editor being typed in, so that
                ' editor's value is taken before ReadControls reads the controls.
                RibbonControl.Focus()
                bEnableEvents = False
                If FormIsValid() Then
                    SetProgramMessage("Guardando configuración...")
                    ReadControls()
                    ServerConfig.SaveToFile(FileConfigName)
                    MessageBox.Show("Configuración guardada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The form closes only after a successful write; on a failed check it stays
                    ' open with the entered values.
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds one RFC and project pair; each RFC and each ProjectId may appear only once in the list,
    ''' e.g. with {XAXX010101000, 5} saved, entering ProjectId 5 under any RFC is refused.
    ''' </summary>
    Private Sub OkSimpleButton_Click(sender As Object, e As EventArgs) Handles OkSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Me.Cursor = Cursors.WaitCursor
                If String.IsNullOrEmpty(RFCTextEdit.Text) Then
                    RFCTextEdit.Focus()
                    MessageBox.Show("Falta capturar el RFC.", "Información",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exit Sub inside Try still runs Finally, so the cursor and bEnableEvents are
                    ' restored on each early return.
                    Exit Sub
                End If
                If String.IsNullOrEmpty(ProjectIdTextEdit.Text) Then
                    ProjectIdTextEdit.Focus()
                    MessageBox.Show("Falta capturar el Id del Proyecto.", "Información",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim lst As List(Of EmpresaProjectConfig) = TryCast(ProjectsGridControl.DataSource, List(Of EmpresaProjectConfig))
                ' CInt throws on non-numeric text; that lands in the Catch below and is shown as a
                ' message, so nothing is added.
                If lst.Find(Function(x) x.ProjectId = CInt(ProjectIdTextEdit.Text)) IsNot Nothing Then
                    MessageBox.Show(String.Format("El IdProyecto [{0}] ya está en uso", ProjectIdTextEdit.Text), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If lst.Find(Function(x) x.RFC = RFCTextEdit.Text) IsNot Nothing Then
                    MessageBox.Show(String.Format("La empresa [{0}] ya está en uso", RFCTextEdit.Text), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' The pair is added to the bound list and the list is written to
                ' MultiEmpresaConfig.xml.
                lst.Add(New EmpresaProjectConfig With {.RFC = RFCTextEdit.Text, .ProjectId = CInt(ProjectIdTextEdit.Text)})
                GuardarConfiguracionMultiempresa(lst)
                ProjectsGridControl.RefreshDataSource()
            Catch ex As Exception
                MessageBox.Show(String.Format("OkSimpleButton_Click: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the RFC editor until the text passes; an empty text is
    ''' allowed here and caught by the Ok check instead.
    ''' </summary>
    Private Sub RFCTextEdit_Validating(sender As Object, e As CancelEventArgs) Handles RFCTextEdit.Validating
        Dim textEdit As DevExpress.XtraEditors.TextEdit = TryCast(sender, DevExpress.XtraEditors.TextEdit)
        If Not String.IsNullOrEmpty(textEdit.Text) Then
            Dim strValidation As String
            strValidation = String.Empty
            ' Accepted lengths are 12 and 13: three or four leading characters plus six digits
            ' plus three, e.g. XAXX010101000 is 4 + 6 + 3 = 13.
            If (textEdit.Text.Length <> 12) AndAlso (textEdit.Text.Length <> 13) Then
                strValidation = "Debe escribir un RFC válido. Ejemplo: XAXX010101000"
            End If
            ' Three or four uppercase letters or ampersands, six digits, then an optional block of
            ' three uppercase letters or digits; the block being optional lets 7 or 10 character
            ' texts match the pattern, which the length check above still rejects.
            Dim pattern As String = "^[A-Z&]{3,4}(\d{6})(([A-Z0-9]){3})?$"
            Dim result As Match = Regex.Match(textEdit.Text, pattern)
            If Not result.Success Then
                strValidation = "Debe escribir un RFC válido. Ejemplo: XAXX010101000"
            End If
            If Not String.IsNullOrEmpty(strValidation) Then
                e.Cancel = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' One row of MultiEmpresaConfig.xml, pairing a company RFC with a project id.
    ''' </summary>
    Public Class EmpresaProjectConfig
        Public Property RFC As String
        Public Property ProjectId As Integer
    End Class

#End Region

#Region "Methods"
    'Comprueba que todos los campos solicitados estén diligenciados.
    Private Function FormIsValid() As Boolean
        Try
            If String.IsNullOrWhiteSpace(ServerTextEdit.Text) Then
                ServerTextEdit.Focus()
                MessageBox.Show("Falta definir el servidor. ", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If String.IsNullOrWhiteSpace(UserTextEdit.Text) Then
                UserTextEdit.Focus()
                MessageBox.Show("Falta definir el usuario. ", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If String.IsNullOrWhiteSpace(PasswordTextEdit.Text) Then
                PasswordTextEdit.Focus()
                MessageBox.Show("Falta definir la contraseña. ", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If String.IsNullOrEmpty(DataBaseComboBoxEdit.EditValue) Then
                DataBaseComboBoxEdit.Focus()
                MessageBox.Show("No se ha seleccionado una base de datos.", "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If String.IsNullOrEmpty(TableNameComboBoxEdit.EditValue) Then
                TableNameComboBoxEdit.Focus()
                MessageBox.Show("No se ha seleccionado una tabla.", "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Connects to master so the check works before any database is chosen; a connection error is
    ''' shown with the server's message and reported as False.
    ''' </summary>
    Private Function CheckConnection() As Boolean
        Try
            Return SqlHelper.VerifyDatabaseConnection(
                SqlHelper.BuildSQLConnectionString(ServerTextEdit.Text, UserTextEdit.Text, PasswordTextEdit.Text, "master"))
        Catch ex As Exception
            MessageBox.Show(String.Format("La repuesta del servidor fue la siguiente: {0}", ex.Message),
                                          "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the file first when it is missing, so ReadXml always has a file to read; the path
    ''' depends on the working directory, not the program folder.
    ''' </summary>
    Public Shared Function CargarConfiguracionMultiempresa() As List(Of EmpresaProjectConfig)
        Dim ds As DataSet = Nothing
        Try
            Dim strXMLpath As String = System.IO.Path.Combine(Environment.CurrentDirectory, "MultiEmpresaConfig.xml")
            If Not File.Exists(strXMLpath) Then
                GuardarConfiguracionMultiempresa(Nothing)
            End If
            ds = New DataSet("MultiEmpresaConfig")
            ds.ReadXml(strXMLpath)
            Dim empresaConfig As New List(Of EmpresaProjectConfig)
            ' A file written with no rows can leave ReadXml without an ImportacionZalrevik table;
            ' this check then yields an empty list instead of failing.
            If ds.Tables.Contains("ImportacionZalrevik") AndAlso ds.Tables("ImportacionZalrevik").Rows.Count > 0 Then
                For Each row As DataRow In ds.Tables("Importacionzalrevik").Rows
                    empresaConfig.Add(New EmpresaProjectConfig With {
                                      .RFC = row("RFC"),
                                      .ProjectId = row.Item("ProjectId")})
                Next
            End If
            Return empresaConfig
        Catch ex As Exception
            ' The thrown exception carries only the method name, not the original message.
            Throw New Exception(String.Format("CargarConfiguracionMultiempresa"))
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the whole file from the given list; Nothing writes a file with no rows, which is
    ''' how a missing file is created on load.
    ''' </summary>
    Public Shared Sub GuardarConfiguracionMultiempresa(ProjectsConfig As List(Of EmpresaProjectConfig))
        Dim ds As DataSet = Nothing
        Dim dtProjectConfig As DataTable = Nothing
        Try
            Dim strXMLpath As String = System.IO.Path.Combine(Environment.CurrentDirectory, "MultiEmpresaConfig.xml")
            ds = New DataSet("MultiEmpresaConfig")
            dtProjectConfig = New DataTable("ImportacionZalrevik")
            dtProjectConfig.Columns.Add("RFC", GetType(String))
            dtProjectConfig.Columns.Add("ProjectId", GetType(Integer))
            If ProjectsConfig IsNot Nothing Then
                For Each empresaProj As EmpresaProjectConfig In ProjectsConfig
                    dtProjectConfig.Rows.Add(empresaProj.RFC.ToString, empresaProj.ProjectId)
                Next
            End If
            ' The table is added to the DataSet before writing so the file's root element is
            ' MultiEmpresaConfig and CargarConfiguracionMultiempresa reads the rows back as table
            ' ImportacionZalrevik.
            ds.Tables.Add(dtProjectConfig)
            dtProjectConfig.WriteXml(strXMLpath)
        Catch ex As Exception
            Throw New Exception(String.Format("GuardarConfiguracionMultiempresa"))
        Finally
            If dtProjectConfig IsNot Nothing Then dtProjectConfig.Dispose()
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Sub

    'Toma la información de los controles de la form y la guarda en la configuración.
    Private Sub ReadControls()
        ' Reloads the file rather than reusing the loaded object, so entries of other screens
        ' written meanwhile are kept when this one is saved.
        Try
            Dim serverCfg As CLS_ExternalTable_InfoServerConfig = Nothing
            ServerConfig = New CLS_ExternalTable_Info()
            ServerConfig = ServerConfig.LoadOrSaveFromFile(FileConfigName)
            ' This screen's server entry (key ConfigKey) is used. It is created when the file has none.
            serverCfg = ServerConfig.ServerConfig.Find(Function(x) x.Key = ConfigKey)
            If serverCfg Is Nothing Then
                ' A new entry gets Id 1; the binding set below refers to it through
                ' ServerConfigId.
                serverCfg = New CLS_ExternalTable_InfoServerConfig() With {.Id = 1, .Key = ConfigKey}
                ServerConfig.ServerConfig.Add(serverCfg)
            End If
            serverCfg.Server = ServerTextEdit.Text.Trim
            serverCfg.UserName = UserTextEdit.Text.Trim
            ' The password is stored as typed, keeping any leading or trailing spaces.
            serverCfg.Password = PasswordTextEdit.Text
            serverCfg.DataBaseName = DataBaseComboBoxEdit.Text.Trim
            serverCfg.TableName = TableNameComboBoxEdit.Text.Trim
            ' This screen's binding set is replaced by one with ConfigId 1 and ConfigKey, the pair
            ' FillControls looks up when the form opens again; the import finds it by its server
            ' and function name. The other screens' sets in the file stay.
            ServerConfig.BindingFields.RemoveAll(Function(x) x.ConfigKey = ConfigKey)
            Dim bindingFields As New CLS_ExternalTable_InfoBindingFields
            bindingFields.ConfigId = 1
            bindingFields.ConfigKey = ConfigKey
            bindingFields.ServerConfigId = serverCfg.Id
            bindingFields.FunctionName = ConfigKey
            bindingFields.Field = New List(Of CLS_ExternalTable_InfoBindingFieldsField)
            ' The grid rows carry the internal column name in column 0 and the chosen external
            ' column in column 1, the layout built by ColumnsReset and FillControls.
            For Each dRow As DataRow In (TryCast(FieldNameGridControl.DataSource, DataTable)).Rows
                Dim row As New CLS_ExternalTable_InfoBindingFieldsField
                row.FieldName = dRow.Item(0)
                row.BindingFieldName = dRow.Item(1)
                bindingFields.Field.Add(row)
            Next

            ' After RemoveAll and this Add, the file holds exactly one binding set for ConfigKey.
            ServerConfig.BindingFields.Add(bindingFields)
        Catch ex As Exception
            Throw New Exception(String.Format("ReadControls: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Returns this screen's server entry from the saved file, or Nothing when there is none.
    ''' </summary>
    Public Shared Function LoadConfig() As CLS_ExternalTable_InfoServerConfig
        Try
            ' The new instance serves only to call LoadOrSaveFromFile; its returned object is the
            ' one searched.
            Dim tempConfig As New CLS_ExternalTable_Info()
            tempConfig = tempConfig.LoadOrSaveFromFile(FileConfigName)
            Return tempConfig.ServerConfig.Find(Function(x) x.Key = ConfigKey)
        Catch ex As Exception
            Throw New Exception(String.Format("LoadConfig: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns the fields of this screen's binding set, or Nothing when none is saved.
    ''' </summary>
    Public Shared Function LoadFieldsConfig() As List(Of CLS_ExternalTable_InfoBindingFieldsField)
        Try
            Dim tempConfig As New CLS_ExternalTable_Info()
            tempConfig = tempConfig.LoadOrSaveFromFile(FileConfigName)
            ' The null-conditional returns Nothing instead of throwing when no set carries
            ' ConfigKey.
            Return tempConfig.BindingFields.Find(Function(x) x.ConfigKey = ConfigKey)?.Field
        Catch ex As Exception
            Throw New Exception(String.Format("LoadConfig: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Order matters: each list must be filled from the server before its saved value is set, and
    ''' GetColumnsName resets the grid to default rows before the saved mapping replaces it.
    ''' </summary>
    Private Sub FillControls()
        Try
            ServerConfig = New CLS_ExternalTable_Info()
            ServerConfig = ServerConfig.LoadOrSaveFromFile(FileConfigName)
            Dim serverCfg As CLS_ExternalTable_InfoServerConfig = ServerConfig.ServerConfig.Find(Function(x) x.Key = ConfigKey)
            If serverCfg IsNot Nothing Then
                ServerTextEdit.Text = serverCfg.Server
                UserTextEdit.Text = serverCfg.UserName
                PasswordTextEdit.Text = serverCfg.Password
                GetDataBases()
                DataBaseComboBoxEdit.EditValue = serverCfg.DataBaseName
                GetTableName()
                TableNameComboBoxEdit.Text = serverCfg.TableName
                ' Nothing is filled when the file has no entry under ConfigKey, leaving the fields
                ' empty.
                serverCfg = Nothing
                Dim rowTable = New DataTable()
                rowTable.Columns.Add("Columna", GetType(String))
                rowTable.Columns.Add("ColumnaExterna", GetType(String))
                GetColumnsName()
                If ServerConfig.BindingFields IsNot Nothing Then
                    ' Only the set with ConfigId 1 and ConfigKey is used, the pair ReadControls
                    ' writes.
                    Dim bindField = ServerConfig.BindingFields.Find(Function(x) x.ConfigId = 1 And x.ConfigKey = ConfigKey)
                    If bindField IsNot Nothing AndAlso bindField.Field.Count > 0 Then
                        For Each field As CLS_ExternalTable_InfoBindingFieldsField In bindField.Field
                            rowTable.Rows.Add(
                                field.FieldName,
                                field.BindingFieldName
                            )
                        Next
                    End If
                    ' This runs whether or not a matching set was found, so with no saved set the
                    ' grid shows an empty two-column table in place of the default rows.
                    FieldNameGridControl.DataSource = rowTable
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("FillControls: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Skips the query when no server is typed; otherwise the list is cleared first, so an empty
    ''' result leaves no stale names.
    ''' </summary>
    Private Sub GetDataBases()
        Try
            If Not String.IsNullOrEmpty(ServerTextEdit.Text) Then
                Dim connectionSTR As String = SqlHelper.BuildSQLConnectionString(ServerTextEdit.Text, UserTextEdit.Text, PasswordTextEdit.Text, "master")
                Dim dt = New CLS_InterfazSql_BAL() With {.ConnectionString = connectionSTR}.GetDatabases()
                DataBaseComboBoxEdit.Properties.Items.Clear()
                If (dt IsNot Nothing) AndAlso (dt.Rows.Count > 0) Then
                    For Each row As DataRow In dt.Rows
                        DataBaseComboBoxEdit.Properties.Items.Add(row.Item(0))
                    Next
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetDataBases: {0}", ex.Message))
        End Try
    End Sub

    Private Sub GetTableName()
        Try
            ' Uses the chosen database as the catalog, so GetDataBases must have filled and set it
            ' first.
            Dim connectionSTR As String = SqlHelper.BuildSQLConnectionString(ServerTextEdit.Text, UserTextEdit.Text, PasswordTextEdit.Text, DataBaseComboBoxEdit.EditValue)
            Dim dt = New CLS_InterfazSql_BAL() With {.ConnectionString = connectionSTR}.GetTablesName()
            TableNameComboBoxEdit.Properties.Items.Clear()
            If (dt IsNot Nothing) AndAlso (dt.Rows.Count > 0) Then
                For Each row As DataRow In dt.Rows
                    TableNameComboBoxEdit.Properties.Items.Add(row.Item(0))
                Next
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetDataBases: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The external column names go into the grid's combo editor, so each of the default rows can
    ''' be mapped to one of them.
    ''' </summary>
    Private Sub GetColumnsName()
        Try
            Dim connectionSTR As String = SqlHelper.BuildSQLConnectionString(ServerTextEdit.Text, UserTextEdit.Text, PasswordTextEdit.Text, DataBaseComboBoxEdit.EditValue)
            Dim lst = New CLS_InterfazSql_BAL() With {.ConnectionString = connectionSTR}.GetTableColumns(TableNameComboBoxEdit.EditValue, connectionSTR)
            ColumnExternalRepositoryItemComboBox.Items.Clear()
            ' Resets the mapping to empty external columns, since names chosen for another table
            ' would not apply.
            ColumnsReset()
            If (lst IsNot Nothing) AndAlso (lst.Count > 0) Then
                ColumnExternalRepositoryItemComboBox.Items.Clear()
                ColumnExternalRepositoryItemComboBox.Items.AddRange(lst)
            End If
            FieldNameGridControl.RefreshDataSource()
        Catch ex As Exception
            Throw New Exception(String.Format("GetColumnsName: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Builds the default mapping: ten fixed internal columns, each with an empty external column
    ''' for the user to pick.
    ''' </summary>
    Private Sub ColumnsReset()
        Try
            Dim rowTable = New DataTable()
            rowTable.Columns.Add("Columna", GetType(String))
            rowTable.Columns.Add("ColumnaExterna", GetType(String))
            rowTable.Rows.Add("RFC", "")
            rowTable.Rows.Add("XML", "")
            rowTable.Rows.Add("XMLName", "")
            rowTable.Rows.Add("PDF", "")
            rowTable.Rows.Add("PDFName", "")
            rowTable.Rows.Add("UUID", "")
            rowTable.Rows.Add("Serie", "")
            rowTable.Rows.Add("Folio", "")
            rowTable.Rows.Add("Fecha", "")
            rowTable.Rows.Add("Procesado", "")
            FieldNameGridControl.DataSource = rowTable
        Catch ex As Exception
            Throw New Exception(String.Format("ColumnsReset: {0}", ex.Message))
        End Try

    End Sub


    ''' <summary>
    ''' Empties the five connection fields; the mapping grid and project list are left as they are.
    ''' </summary>
    Private Sub ClearControlls()
        ServerTextEdit.Text = String.Empty
        UserTextEdit.Text = String.Empty
        PasswordTextEdit.Text = String.Empty
        DataBaseComboBoxEdit.Text = String.Empty
        TableNameComboBoxEdit.Text = String.Empty
    End Sub

#End Region
#Region "Widget evento"

    ''' <summary>
    ''' Any exception is rethrown from the event handler, so it reaches the caller of the event
    ''' rather than a message box.
    ''' </summary>
    Private Sub TableNameComboBoxEdit_SelectedValueChanged(sender As Object, e As EventArgs) Handles TableNameComboBoxEdit.SelectedValueChanged
        Try
            GetColumnsName()
        Catch ex As Exception
            Throw New Exception(String.Format("TableNameComboBoxEdit_SelectedValueChanged: {0}", ex.Message))
        End Try

    End Sub

    Private Sub DataBaseComboBoxEdit_SelectedValueChanged(sender As Object, e As EventArgs) Handles DataBaseComboBoxEdit.SelectedValueChanged
        Try
            GetTableName()
            ' The table choice is cleared after reloading tables, since the old table belongs to
            ' the previous database.
            TableNameComboBoxEdit.EditValue = Nothing
            ColumnsReset()
        Catch ex As Exception
            Throw New Exception(String.Format("DataBaseComboBoxEdit_SelectedIndexChanged: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the databases each time the combo gets focus, picking up a server or login changed
    ''' since; errors are shown instead of thrown.
    ''' </summary>
    Private Sub DataBaseComboBoxEdit_Enter(sender As Object, e As EventArgs) Handles DataBaseComboBoxEdit.Enter
        Try
            GetDataBases()
        Catch ex As Exception
            MessageBox.Show(String.Format("DataBaseComboBoxEdit_Enter: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region
End Class
