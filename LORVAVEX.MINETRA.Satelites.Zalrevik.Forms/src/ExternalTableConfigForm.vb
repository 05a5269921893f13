' Edits and saves two settings for importing from an external SQL Server table. The first is the
' connection, the chosen database and table, and the mapping of fixed local fields to that table's
' columns, all kept in the file named by FileConfigName. The second is a list of RFC and project
' id pairs kept in MultiEmpresaConfig.xml in the current directory. On load, FillControls reads
' the saved connection, asks the server for its databases, then tables, then columns in that
' order, and restores the saved mappings, while the project grid is bound to the list read from
' the XML. Saving runs FormIsValid again, rebuilds ServerConfig from the controls through
' ReadControls and writes it. The bEnableEvents flag is raised when loading ends and is lowered
' while the save or add handlers run, so those handlers do not start again while one is already in
' progress.
Imports DevExpress.XtraEditors
Imports System.IO

Partial Public Class ExternalTableConfigForm

#Region "Members"
#Region "Constants"

    ''' <summary>
    ''' File name shared by the save handler, FillControls, ReadControls and the two shared loaders,
    ''' so all of them read and write the same connection and mapping settings.
    ''' </summary>
    Public Const FileConfigName As String = "ExternalServerConfig2.xml"
    Public Const ConfigKey As String = "ZalrevikDefaultImport"

#End Region

    ''' <summary>
    ''' Settings object that FillControls loads when the form opens and that ReadControls builds
    ''' again from the file and the controls before the save handler writes it back with SaveToFile.
    ''' </summary>
    Private ServerConfig As Core.EntityObjects.CLS_ExternalTable_Info
#End Region

#Region "Methods"

#Region "Handled Methods"

    ''' <summary>
    ''' Runs only while bStart is set. The Finally block clears bStart and raises bEnableEvents on
    ''' success and on failure, so the save and add handlers are enabled even if loading the
    ''' settings throws.
    ''' </summary>
    Private Sub ExternalTableConfigForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If bStart = True Then
            bStart = True
            Me.Cursor = Cursors.WaitCursor

            Try

                FormNameBarStaticItem.Caption = Me.Name

                FillControls()

                ' The grid is bound to the list object itself, so the add handler can cast
                ' DataSource back to a list, append to it and refresh the grid.
                ProjectsGridControl.DataSource = CargarConfiguracionMultiempresa()

            Catch ex As Exception
                MessageBox.Show(String.Format("ExternalTableConfigForm_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                Me.Cursor = Cursors.Default
                bStart = False
                bEnableEvents = True
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Checks that every field is filled before testing the server. On success it reloads the
    ''' database list, so new credentials are applied to the combo box at once.
    ''' </summary>
    Private Sub VerifySimpleButton_Click(sender As Object, e As EventArgs) Handles VerifySimpleButton.Click
        If FormIsValid() Then
            If CheckConnection() Then
                GetDataBases()

                MessageBox.Show(String.Format("La conexión se establecio correctamente."), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag is lowered before any work starts, so a second click while saving does nothing. The
    ''' Finally block raises it again even when validation fails or the write throws.
    ''' </summary>
    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try

                ' Moving focus to the ribbon makes the editor the user was typing in lose focus,
                ' so its Validating handler runs before the values are read.
                RibbonControl.Focus()

                'Valida que el formulario sea Valido
                bEnableEvents = False

                If FormIsValid() Then

                    SetProgramMessage("Guardando configuración...")

                    ' ReadControls must run before SaveToFile, because it replaces ServerConfig
                    ' with a fresh copy that holds the values now on screen.
                    ReadControls()

                    ServerConfig.SaveToFile(FileConfigName)

                    MessageBox.Show("Configuración guardada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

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
    ''' Adds one RFC and project id pair after checking that neither value is already in the list,
    ''' then rewrites the whole multi-company file. Each Exit Sub inside the Try still runs the
    ''' Finally block, so the cursor and the flag are always restored.
    ''' </summary>
    Private Sub OkSimpleButton_Click(sender As Object, e As EventArgs) Handles OkSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False

            Try

                Me.Cursor = Cursors.WaitCursor

                If String.IsNullOrEmpty(RFCTextEdit.Text) Then
                    RFCTextEdit.Focus()
                    MessageBox.Show("Falta capturar el RFC.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If String.IsNullOrEmpty(ProjectIdTextEdit.Text) Then
                    ProjectIdTextEdit.Focus()
                    MessageBox.Show("Falta capturar el Id del Proyecto.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If


                ' This casts the grid's DataSource, which the Load handler set from
                ' CargarConfiguracionMultiempresa.
                Dim ProjectList As List(Of EmpresaProjectConfig) = TryCast(ProjectsGridControl.DataSource, List(Of EmpresaProjectConfig))


                ' Project ids must be unique. With an entry whose ProjectId is 5 already in the
                ' list, typing 5 is rejected even if the RFC is different. Text that is not a
                ' number makes CInt throw, and the Catch block shows that message.
                If ProjectList.Find(Function(x) x.ProjectId = CInt(ProjectIdTextEdit.Text)) IsNot Nothing Then
                    MessageBox.Show($"El IdProyecto [{ProjectIdTextEdit.Text}] ya está en uso", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' RFCs must be unique too, and the comparison is exact, so the same text in
                ' different letter case counts as a new entry.
                If ProjectList.Find(Function(x) x.RFC = RFCTextEdit.Text) IsNot Nothing Then
                    MessageBox.Show($"La empresa [{RFCTextEdit.Text}] ya está en uso", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ProjectList.Add(New EmpresaProjectConfig() With {
                                .RFC = RFCTextEdit.Text,
                                .ProjectId = CInt(ProjectIdTextEdit.Text)})

                ' The file is written before the grid is refreshed, so the grid only shows an
                ' entry that has already been written.
                GuardarConfiguracionMultiempresa(ProjectList)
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
    ''' Cancels leaving the field when the text is not empty and fails either check below. An empty
    ''' field is allowed here; the add handler reports it instead.
    ''' </summary>
    Private Sub RFCTextEdit_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles RFCTextEdit.Validating

        Dim obj As TextEdit = TryCast(sender, TextEdit)

        If Not String.IsNullOrEmpty(obj.Text) Then

            Dim sMsg As String = String.Empty

            ' The length check and the pattern set the same message. The pattern alone also
            ' accepts 9 or 10 characters when the optional last group is left out; for example,
            ' ABC800101 matches the pattern but is rejected here because it is 9 characters long.
            If obj.Text.Length <> 12 AndAlso obj.Text.Length <> 13 Then
                sMsg = "Debe escribir un RFC válido. Ejemplo: ABCD800101AB1"
            End If

            ' Three or four capitals or ampersands, then six digits, then optionally three
            ' capitals or digits. ABCD800101AB1 is 4 + 6 + 3 = 13 characters and passes both
            ' checks.
            Dim sPatern As String = "^[A-Z&]{3,4}(\d{6})(([A-Z0-9]){3})?$"

            If Not System.Text.RegularExpressions.Regex.Match(obj.Text, sPatern).Success Then
                sMsg = "Debe escribir un RFC válido. Ejemplo: ABCD800101AB1"
            End If

            If Not String.IsNullOrEmpty(sMsg) Then
                e.Cancel = True
                MessageBox.Show(sMsg, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' Checks the fields in the order they appear on screen, stops at the first missing one, moves
    ''' focus to it and shows a message. The server, user and password must contain more than
    ''' whitespace; the two combo boxes must have a value.
    ''' </summary>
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


            ' An EditValue of Nothing is treated as empty here, so no selection fails just like an
            ' empty string.
            If String.IsNullOrEmpty(DataBaseComboBoxEdit.EditValue) Then
                DataBaseComboBoxEdit.Focus()
                MessageBox.Show("No se ha seleccionado una base de datos.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If String.IsNullOrEmpty(TableNameComboBoxEdit.EditValue) Then
                TableNameComboBoxEdit.Focus()
                MessageBox.Show("No se ha seleccionado una tabla.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Connects to the master database, so the server and credentials can be tested before any
    ''' database is chosen. Any exception is shown with the server's message and turned into False.
    ''' </summary>
    Private Function CheckConnection() As Boolean

        Try

            Dim ProcLORVAVEXConnectionString As String = PROCNASA.DataAccess.SQLHelper.BuildSQLConnectionString(ServerTextEdit.Text,
                                                                                                                UserTextEdit.Text,
                                                                                                                PasswordTextEdit.Text,
                                                                                                                "master")

            Return PROCNASA.DataAccess.SQLHelper.VerifyDatabaseConnection(ProcLORVAVEXConnectionString)

        Catch ex As Exception
            MessageBox.Show(String.Format("La repuesta del servidor fue la siguiente: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' One row of the multi-company list, a pairing of an RFC with a project id. These are the
    ''' objects the grid shows and the file stores.
    ''' </summary>
    Public Class EmpresaProjectConfig
        Public Property RFC As String
        Public Property ProjectId As Integer
    End Class

    ''' <summary>
    ''' Reads the multi-company list from MultiEmpresaConfig.xml in the current directory. A missing
    ''' file is first created empty, and a missing or empty table gives an empty list rather than
    ''' Nothing.
    ''' </summary>
    Public Shared Function CargarConfiguracionMultiempresa() As List(Of EmpresaProjectConfig)
        Dim ConfigSet As DataSet = Nothing

        Try

            Dim sPath As String = Path.Combine(Environment.CurrentDirectory, "MultiEmpresaConfig.xml")

            If Not File.Exists(sPath) Then
                ' Passing Nothing writes a table with columns and no rows, so the ReadXml call
                ' below has a file to open.
                GuardarConfiguracionMultiempresa(Nothing)
            End If

            ConfigSet = New DataSet("MultiEmpresaConfig")
            ConfigSet.ReadXml(sPath)

            Dim List As New List(Of EmpresaProjectConfig)()

            If ConfigSet.Tables.Contains("ImportacionZalrevik") AndAlso ConfigSet.Tables("ImportacionZalrevik").Rows.Count > 0 Then
                ' DataTableCollection falls back to a case-insensitive match when only one table
                ' fits, so this finds ImportacionZalrevik.
                For Each row As DataRow In ConfigSet.Tables("Importacionzalrevik").Rows
                    ' The row values are assigned directly to the String and Integer properties,
                    ' relying on implicit conversion.
                    List.Add(New EmpresaProjectConfig() With
                            {.RFC = row("RFC"),
                            .ProjectId = row("ProjectId")})
                Next
            End If

            Return List

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is prefixed
            ' with the method name.
            Throw New Exception($"CargarConfiguracionMultiempresa: {ex.Message}", ex)
        Finally
            If ConfigSet IsNot Nothing Then
                ConfigSet.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Overwrites MultiEmpresaConfig.xml with a single table holding one row per entry in the given
    ''' list. Nothing gives a file with no rows.
    ''' </summary>
    Public Shared Sub GuardarConfiguracionMultiempresa(ProjectsConfig As List(Of EmpresaProjectConfig))

        Dim ConfigSet As DataSet = Nothing
        Dim ConfigTable As DataTable = Nothing

        Try

            Dim sPath As String = Path.Combine(Environment.CurrentDirectory, "MultiEmpresaConfig.xml")

            ConfigSet = New DataSet("MultiEmpresaConfig")
            ConfigTable = New DataTable("ImportacionZalrevik")
            ConfigTable.Columns.Add("RFC", GetType(String))
            ' The Integer column type keeps ProjectId numeric in the table built here before it is
            ' written.
            ConfigTable.Columns.Add("ProjectId", GetType(Integer))

            If ProjectsConfig IsNot Nothing Then
                For Each pc As EmpresaProjectConfig In ProjectsConfig
                    ConfigTable.Rows.Add(pc.RFC.ToString, pc.ProjectId)
                Next
            End If

            ConfigSet.Tables.Add(ConfigTable)

            ' Every call writes the whole file again, so the caller must pass the complete list,
            ' not just the new entries.
            ConfigTable.WriteXml(sPath)

        Catch ex As Exception
            Throw New Exception($"GuardarConfiguracionMultiempresa")
        Finally
            If ConfigTable IsNot Nothing Then
                ConfigTable.Dispose()
            End If

            If ConfigSet IsNot Nothing Then
                ConfigSet.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Lee los datos capturados en panatalla
    ''' </summary>
    Private Sub ReadControls()

        Try


            ' Always points at the first server entry, which is the only one that FillControls and
            ' LoadConfig read back.
            Dim mServerConfig As Core.EntityObjects.CLS_ExternalTable_InfoServerConfig = Nothing

            Me.ServerConfig = New Core.EntityObjects.CLS_ExternalTable_Info()
            ' Starts from what is in the file, not from the copy loaded when the form opened, so
            ' the other entries in the server list survive the save.
            Me.ServerConfig = Me.ServerConfig.LoadOrSaveFromFile(FileConfigName)

            If Me.ServerConfig Is Nothing OrElse Me.ServerConfig.ServerConfig.Count <= 0 Then
                mServerConfig = New Core.EntityObjects.CLS_ExternalTable_InfoServerConfig
                Me.ServerConfig.ServerConfig.Add(mServerConfig)
            Else
                ' When the file already has server entries, only the first one is overwritten.
                mServerConfig = Me.ServerConfig.ServerConfig(0)
            End If

            mServerConfig.Server = ServerTextEdit.Text.Trim()
            mServerConfig.UserName = UserTextEdit.Text.Trim()
            mServerConfig.Password = PasswordTextEdit.Text.Trim()
            mServerConfig.DataBaseName = DataBaseComboBoxEdit.Text.Trim()
            mServerConfig.TableName = TableNameComboBoxEdit.Text.Trim()

            'Agrega la configuración de los campos
            If Me.ServerConfig IsNot Nothing Then
                ' Existing mappings are removed, so the saved file holds exactly one mapping
                ' group.
                If Me.ServerConfig.BindingFields.Count > 0 Then
                    Me.ServerConfig.BindingFields.Clear()
                End If

            End If

            Dim mBindingField As New Core.EntityObjects.CLS_ExternalTable_InfoBindingFields
            ' ConfigId and ConfigKey of 1 are the keys FillControls searches for when it restores
            ' the mapping grid.
            mBindingField.ConfigId = 1
            mBindingField.ConfigKey = 1

            mBindingField.Field = New List(Of Core.EntityObjects.CLS_ExternalTable_InfoBindingFieldsField)

            ' Takes column 0 (local field) and column 1 (external column) of each grid row, in
            ' grid order, including rows whose external column was left empty.
            For Each row As DataRow In TryCast(FieldNameGridControl.DataSource, DataTable).Rows
                Dim BindingField = New Core.EntityObjects.CLS_ExternalTable_InfoBindingFieldsField
                BindingField.FieldName = row.Item(0)
                BindingField.BindingFieldName = row.Item(1)
                mBindingField.Field.Add(BindingField)
            Next

            Me.ServerConfig.BindingFields.Add(mBindingField)


        Catch ex As Exception
            Throw New Exception(String.Format("ReadControls: {0}", ex.Message))
        End Try


    End Sub

    ''' <summary>
    ''' Shared so other code can read the saved connection without opening the form. Returns the
    ''' first server entry, or Nothing when the file has none.
    ''' </summary>
    Public Shared Function LoadConfig() As Core.EntityObjects.CLS_ExternalTable_InfoServerConfig

        Try

            Dim ExterTable As New Core.EntityObjects.CLS_ExternalTable_Info
            ExterTable = ExterTable.LoadOrSaveFromFile(FileConfigName)

            If ExterTable IsNot Nothing AndAlso ExterTable.ServerConfig IsNot Nothing AndAlso ExterTable.ServerConfig.Count > 0 Then
                Return ExterTable.ServerConfig(0)
            End If

            Return Nothing


        Catch ex As Exception
            Throw New Exception(String.Format("LoadConfig: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Returns the field list of the first mapping group, or Nothing when the file has no mappings.
    ''' </summary>
    Public Shared Function LoadFieldsConfig() As List(Of Core.EntityObjects.CLS_ExternalTable_InfoBindingFieldsField)

        Try

            Dim ExterTable As New Core.EntityObjects.CLS_ExternalTable_Info
            ExterTable = ExterTable.LoadOrSaveFromFile(FileConfigName)

            If ExterTable IsNot Nothing AndAlso ExterTable.BindingFields IsNot Nothing AndAlso ExterTable.BindingFields.Count > 0 Then
                Return ExterTable.BindingFields(0).Field
            End If

            Return Nothing

        Catch ex As Exception
            Throw New Exception(String.Format("LoadConfig: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Fills the form from the saved settings, one step after another. It sets the credentials,
    ''' loads the database list, selects the saved database, loads that database's tables, selects
    ''' the saved table, and finally restores the mappings. Each lookup builds its connection from
    ''' the values set just before it, so the order cannot change.
    ''' </summary>
    Private Sub FillControls()

        Try

            ServerConfig = New Core.EntityObjects.CLS_ExternalTable_Info()
            ServerConfig = ServerConfig.LoadOrSaveFromFile(FileConfigName)

            If ServerConfig IsNot Nothing AndAlso ServerConfig.ServerConfig IsNot Nothing AndAlso ServerConfig.ServerConfig.Count > 0 Then

                Dim mServerConfig As Core.EntityObjects.CLS_ExternalTable_InfoServerConfig = ServerConfig.ServerConfig(0)

                ServerTextEdit.Text = mServerConfig.Server
                UserTextEdit.Text = mServerConfig.UserName
                PasswordTextEdit.Text = mServerConfig.Password

                ' The list must be filled before EditValue is set, so the saved name has an item
                ' to match.
                GetDataBases()

                DataBaseComboBoxEdit.EditValue = mServerConfig.DataBaseName

                GetTableName()

                TableNameComboBoxEdit.Text = mServerConfig.TableName

                mServerConfig = Nothing

                Dim BindingTable As New DataTable

                BindingTable.Columns.Add("Columna", GetType(String))
                BindingTable.Columns.Add("ColumnaExterna", GetType(String))

                ' GetColumnsName resets the grid to its default rows, so it must run before the
                ' saved mappings are bound at the end. Otherwise the reset would wipe them.
                GetColumnsName()

                If ServerConfig.BindingFields IsNot Nothing Then

                    ' Looks up the group that ReadControls writes. If the file has no
                    ' BindingFields, the grid keeps the default rows from the reset.
                    Dim BindingFields As Core.EntityObjects.CLS_ExternalTable_InfoBindingFields = ServerConfig.BindingFields.Find(Function(x) x.ConfigId = 1 And x.ConfigKey = 1)

                    If BindingFields IsNot Nothing AndAlso BindingFields.Field.Count > 0 Then
                        For Each Field As Core.EntityObjects.CLS_ExternalTable_InfoBindingFieldsField In BindingFields.Field
                            BindingTable.Rows.Add(Field.FieldName, Field.BindingFieldName)
                        Next
                    End If

                    ' Binds the saved pairs in place of the defaults. If the group is not found or
                    ' has no fields, the grid ends up with no rows at all.
                    FieldNameGridControl.DataSource = BindingTable

                End If


            End If

        Catch ex As Exception
            Throw New Exception(String.Format("FillControls: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Asks the server for its database names using the master database and puts the first column
    ''' of each row into the combo box. It does nothing when the server field is empty.
    ''' </summary>
    Private Sub GetDataBases()

        Try

            If Not String.IsNullOrEmpty(ServerTextEdit.Text) Then

                Dim ConnectionString As String = PROCNASA.DataAccess.SQLHelper.BuildSQLConnectionString(ServerTextEdit.Text,
                                                                                                       UserTextEdit.Text,
                                                                                                       PasswordTextEdit.Text, "master")

                Dim DbOperations As New Core.BusinessLayer.CLS_InterfazSql_BAL() With {
                     .ConnectionString = ConnectionString
                    }

                'Obtiene las bases de datos
                Dim Databases As DataTable = DbOperations.GetDatabases()

                ' Clearing before adding keeps repeated calls, such as from the Enter handler,
                ' from listing names twice.
                DataBaseComboBoxEdit.Properties.Items.Clear()

                If Databases IsNot Nothing AndAlso Databases.Rows.Count > 0 Then
                    For Each row As DataRow In Databases.Rows
                        DataBaseComboBoxEdit.Properties.Items.Add(row(0))
                    Next
                End If

            End If


        Catch ex As Exception
            Throw New Exception(String.Format("GetDataBases: {0}", ex.Message))
        End Try


    End Sub

    ''' <summary>
    ''' Lists the tables of the selected database, because the connection string names that
    ''' database, and puts the first column of each row into the table combo box.
    ''' </summary>
    Private Sub GetTableName()

        Try

            Dim ConnectionString As String = PROCNASA.DataAccess.SQLHelper.BuildSQLConnectionString(ServerTextEdit.Text,
                                                                                                   UserTextEdit.Text,
                                                                                                   PasswordTextEdit.Text,
                                                                                                   DataBaseComboBoxEdit.EditValue)

            Dim DbOperations As New Core.BusinessLayer.CLS_InterfazSql_BAL() With {
                 .ConnectionString = ConnectionString
                }

            'obtiene las tablas de la base de datos
            Dim DbTables As DataTable = DbOperations.GetTablesName()

            TableNameComboBoxEdit.Properties.Items.Clear()

            If DbTables IsNot Nothing AndAlso DbTables.Rows.Count > 0 Then
                For Each row As DataRow In DbTables.Rows
                    TableNameComboBoxEdit.Properties.Items.Add(row(0))
                Next
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("GetDataBases: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Loads the column names of the selected table into the repository combo box and resets the
    ''' mapping grid to its default rows with empty external columns.
    ''' </summary>
    Private Sub GetColumnsName()
        Try

            Dim ConnectionString As String = PROCNASA.DataAccess.SQLHelper.BuildSQLConnectionString(ServerTextEdit.Text,
                                                                                                          UserTextEdit.Text,
                                                                                                          PasswordTextEdit.Text,
                                                                                                          DataBaseComboBoxEdit.EditValue)

            Dim DbOperations As New Core.BusinessLayer.CLS_InterfazSql_BAL() With {
                 .ConnectionString = ConnectionString
                }

            'Obtiene las columnas de la tabla
            Dim DbTableColumns As List(Of String) = DbOperations.GetTableColumns(TableNameComboBoxEdit.EditValue, ConnectionString)

            ColumnExternalRepositoryItemComboBox.Items.Clear()

            ' Mappings made for the previous table are dropped here, which is why FillControls
            ' restores saved mappings only after calling this method.
            ColumnsReset()

            If DbTableColumns IsNot Nothing AndAlso DbTableColumns.Count > 0 Then
                ColumnExternalRepositoryItemComboBox.Items.Clear()

                ColumnExternalRepositoryItemComboBox.Items.AddRange(DbTableColumns)
            End If

            FieldNameGridControl.RefreshDataSource()

        Catch ex As Exception
            Throw New Exception(String.Format("GetColumnsName: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the fixed list of local fields that can be mapped, each with an empty external
    ''' column, and binds it to the mapping grid.
    ''' </summary>
    Private Sub ColumnsReset()
        Try

            Dim BindingTable As New DataTable

            BindingTable.Columns.Add("Columna", GetType(String))
            BindingTable.Columns.Add("ColumnaExterna", GetType(String))

            BindingTable.Rows.Add("RFC", "")
            BindingTable.Rows.Add("XML", "")
            BindingTable.Rows.Add("XMLName", "")
            BindingTable.Rows.Add("PDF", "")
            BindingTable.Rows.Add("PDFName", "")
            BindingTable.Rows.Add("UUID", "")
            BindingTable.Rows.Add("Serie", "")
            BindingTable.Rows.Add("Folio", "")
            BindingTable.Rows.Add("Fecha", "")
            BindingTable.Rows.Add("Procesado", "")
            BindingTable.Rows.Add("Cancelado", "")


            FieldNameGridControl.DataSource = BindingTable

        Catch ex As Exception
            Throw New Exception($"ColumnsReset: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the connection and selection fields; the combo lists and the mapping grid are left as
    ''' they are.
    ''' </summary>
    Private Sub ClearControlls()

        ServerTextEdit.Text = String.Empty
        UserTextEdit.Text = String.Empty
        PasswordTextEdit.Text = String.Empty
        DataBaseComboBoxEdit.Text = String.Empty
        TableNameComboBoxEdit.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Choosing another table reloads its columns and resets the mapping grid through
    ''' GetColumnsName.
    ''' </summary>
    Private Sub TableNameComboBoxEdit_SelectedValueChanged(sender As Object, e As EventArgs) Handles TableNameComboBoxEdit.SelectedValueChanged
        Try

            GetColumnsName()

        Catch ex As Exception
            Throw New Exception($"TableNameComboBoxEdit_SelectedValueChanged: {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' A new database reloads the table list, clears the chosen table and resets the mapping grid,
    ''' since the old table and its columns do not belong to it. Errors are shown here, not passed
    ''' on.
    ''' </summary>
    Private Sub DataBaseComboBoxEdit_SelectedValueChanged(sender As Object, e As EventArgs) Handles DataBaseComboBoxEdit.SelectedValueChanged
        Try

            GetTableName()

            TableNameComboBoxEdit.EditValue = Nothing
            ColumnsReset()

        Catch ex As Exception
            MessageBox.Show($"DataBaseComboBoxEdit_SelectedIndexChanged: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the database list each time the combo box gets focus, so it always reflects the
    ''' server and credentials currently on screen.
    ''' </summary>
    Private Sub DataBaseComboBoxEdit_Enter(sender As Object, e As EventArgs) Handles DataBaseComboBoxEdit.Enter
        Try

            GetDataBases()

        Catch ex As Exception
            MessageBox.Show($"DataBaseComboBoxEdit_Enter: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region
#End Region


End Class
