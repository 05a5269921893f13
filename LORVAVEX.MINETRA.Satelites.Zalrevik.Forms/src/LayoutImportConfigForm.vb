' Edits and persists the settings for importing an external SQL Server table: server, credentials,
' database, table, and a grid that maps layout fields to that table's columns. On load, the saved
' settings come from the XML file and are replayed into the controls. Filling the controls
' cascades through the database and table handlers, which query the server for lists and bind the
' grid through ReadControls. Handlers that touch the server share the bEnableEvents flag so they
' do not re-enter one another. Saving validates the form, probes the table, rebuilds the settings,
' passes them to CLS_InterfazSql_BAL.LayoutCheckConfig, and writes the file.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.DataAccess

Public Class LayoutImportConfigForm

    ''' <summary>
    ''' ConfigId and ConfigKey together select this form's entry, both in ServerConfig.ServerConfig
    ''' and in ServerConfig.BindingFields. Changing either one makes previously saved entries
    ''' unreachable from this form.
    ''' </summary>
    Public Const ConfigId As Integer = 1
    Public Const FileConfigName As String = "ExternalServerConfig.xml"
    Public Const ConfigKey As String = "ZalrevikLayoutImport"

    Private dtBindingFields As DataTable
    ''' <summary>
    ''' Holds the settings loaded at startup. ReadControls mutates it in place, and SaveToFile
    ''' writes it back to the same file name.
    ''' </summary>
    Dim ServerConfig As CLS_ExternalTable_Info

#Region "EVENTOS DEL FORMULARIO"

    Private Sub LayoutImportConfigForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor

        Try
            FormNameBarStaticItem.Caption = Name

            ' LoadOrSaveFromFile is an instance method, so an object must exist before it can be
            ' called.
            If ServerConfig Is Nothing Then
                ServerConfig = New CLS_ExternalTable_Info
            End If

            ' OBTIENE LA CONFIGURACIÓN
            ServerConfig = ServerConfig.LoadOrSaveFromFile(FileConfigName)

            ' LLENA LOS CONTROLES DEL FORMULARIO
            FillControls()

        Catch ex As Exception
            ' FillControls rethrows with its own prefix, so a failure here reads as
            ' "LayoutImportConfigForm_Load: FillControls: ...".
            MessageBox.Show(String.Format("LayoutImportConfigForm_Load: {0}", ex.Message), "Información",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick

        ' bEnableEvents stays False while this runs, which makes the combo handlers skip any
        ' change raised by the steps below.
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try

                If FormIsValid() Then
                    ' VERIFICA QUE LOS SERVIDORES SEAN VISIBLES ENTRE SÍ
                    If Not CheckConnection() Then
                        ' Exit Try jumps straight to Finally, so the cursor, the status message
                        ' and bEnableEvents are still restored. CheckConnection has already shown
                        ' the server's error.
                        Exit Try
                    End If

                    SetProgramMessage("Guardando configuración...")
                    ' Moving focus to the ribbon makes any grid cell or text editor that is still
                    ' open commit its value before ReadControls reads the controls.
                    RibbonControl.Focus()
                    ReadControls()

                    ' GUARDA LA CONFIGURACIÓN EN SQL
                    Dim InterfazSql As New CLS_InterfazSql_BAL
                    Try
                        InterfazSql.LayoutCheckConfig(ServerConfig, ConfigId, ConfigKey)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Información",
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Return inside the Try still runs the outer Finally. The form stays open,
                        ' and nothing is written to the file when LayoutCheckConfig fails.
                        Return
                    End Try

                    ' GUARDA LA CONFIGURACIÓN EN EL ARCHIVO
                    ServerConfig.SaveToFile(FileConfigName)
                    MessageBox.Show("Configuración guardada correctamente.", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' The form closes only after both the SQL check and the file write have
                    ' succeeded. Any exception before this point leaves it open.
                    Close()
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message), "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage(String.Empty)
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Lists the databases on the server each time the combo gets focus. FillControls also calls it
    ''' directly, passing Nothing for e, which this handler never reads.
    ''' </summary>
    Private Sub DataBaseNameComboBoxEdit_Enter(sender As Object, e As EventArgs) Handles DataBaseNameComboBoxEdit.Enter

        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Dim splashScreenManager As SplashScreenManager
            ' A new SplashScreenManager is created on each call. The Finally below closes its wait
            ' form whether the query succeeds, fails or is skipped by validation.
            splashScreenManager = New SplashScreenManager(Me, GetType(WaitForm1), True, True)

            Try
                If String.IsNullOrWhiteSpace(ServerTextEdit.Text) Then
                    ServerTextEdit.Focus()
                    MessageBox.Show("Falta definir el Servidor.", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exit Try here skips the server query but still runs Finally, so the flag and
                    ' cursor are reset without a wait form ever being shown.
                    Exit Try
                End If

                If String.IsNullOrWhiteSpace(UserNameTextEdit.Text) Then
                    UserNameTextEdit.Focus()
                    MessageBox.Show("No se ha indicado el nombre del usuario.", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If

                If String.IsNullOrWhiteSpace(PasswordTextEdit.Text) Then
                    PasswordTextEdit.Focus()
                    MessageBox.Show("No se ha indicado la contraseña de acceso..", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If

                splashScreenManager.ShowWaitForm()
                splashScreenManager.SetWaitFormCaption("Espere un momento.")
                splashScreenManager.SetWaitFormDescription("Cargando Bases de Datos...")
                SetProgramMessage("Obteniendo información de la base de datos")

                ' Both combos are cleared so that a table list from a previously chosen database
                ' cannot remain selectable. Because bEnableEvents is False, the SelectedIndex
                ' changes below do not run the database handler, and the table handler returns
                ' early on -1.
                DataBaseNameComboBoxEdit.Properties.Items.Clear()
                DataBaseNameComboBoxEdit.Text = String.Empty
                DataBaseNameComboBoxEdit.SelectedIndex = -1

                TableNameComboBoxEdit.Properties.Items.Clear()
                TableNameComboBoxEdit.Text = String.Empty
                TableNameComboBoxEdit.SelectedIndex = -1

                ' The connection goes to "master" because sys.databases can be queried from there
                ' before any database has been chosen.
                Dim sCon As String = SqlHelper.BuildSQLConnectionString(ServerTextEdit.Text,
                                                                        UserNameTextEdit.Text,
                                                                        PasswordTextEdit.Text,
                                                                        "master")
                Dim sQuery As String
                Dim scon_DB As New SqlConnection(sCon)

                Using (scon_DB)
                    scon_DB.Open()
                    sQuery = "select name from sys.databases;"
                    Dim dr_DB As SqlCommand = New SqlCommand(sQuery, scon_DB)
                    Dim mdr_DB As SqlDataReader = dr_DB.ExecuteReader()

                    While mdr_DB.Read()
                        'Agrega cada una de las bases al ComboBoxEdit "DataBaseNameComboBoxEdit".
                        DataBaseNameComboBoxEdit.Properties.Items.Add(mdr_DB(0).ToString)
                    End While
                    scon_DB.Close()
                End Using

            Catch ex As Exception
                ' The wait form is closed before the message box so it does not cover the message.
                ' The Finally checks IsSplashFormVisible again, so the form is never closed twice.
                If splashScreenManager.IsSplashFormVisible Then
                    splashScreenManager.CloseWaitForm()
                End If

                MessageBox.Show(String.Format("La respuesta del servidor fue la siguiente: {0}", ex.Message), "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                If splashScreenManager.IsSplashFormVisible Then
                    splashScreenManager.CloseWaitForm()
                End If

                SetProgramMessage(String.Empty)
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs only when bEnableEvents is True, which means a user choice or FillControls' assignment
    ''' of SelectedItem. It reloads the table list for the newly chosen database.
    ''' </summary>
    Private Sub DataBaseNameComboBoxEdit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DataBaseNameComboBoxEdit.SelectedIndexChanged

        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Dim splashScreenManager As SplashScreenManager
            splashScreenManager = New SplashScreenManager(Me, GetType(WaitForm1), True, True)

            Try
                If String.IsNullOrWhiteSpace(ServerTextEdit.Text) Then
                    ServerTextEdit.Focus()
                    MessageBox.Show("Falta definir el Servidor.", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If

                If String.IsNullOrWhiteSpace(UserNameTextEdit.Text) Then
                    UserNameTextEdit.Focus()
                    MessageBox.Show("No se ha indicado el nombre del usuario.", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If

                If String.IsNullOrWhiteSpace(PasswordTextEdit.Text) Then
                    PasswordTextEdit.Focus()
                    MessageBox.Show("No se ha indicado la contraseña de acceso..", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If

                If DataBaseNameComboBoxEdit.SelectedIndex < 0 Then
                    DataBaseNameComboBoxEdit.Focus()
                    MessageBox.Show("No se ha seleccionado una base de datos.", "Información",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If

                splashScreenManager.ShowWaitForm()
                splashScreenManager.SetWaitFormCaption("Espere un momento.")
                splashScreenManager.SetWaitFormDescription("Cargando Tablas...")
                SetProgramMessage("Obteniendo información de la base de datos")

                TableNameComboBoxEdit.Properties.Items.Clear()
                TableNameComboBoxEdit.Text = String.Empty
                TableNameComboBoxEdit.SelectedIndex = -1


                ' Clearing the column list makes BindingFieldsGridView_RowStyle highlight every
                ' mapped row until a table is chosen again and ReadControls reloads the columns.
                BindingFieldsRepositoryItemComboBox.Items.Clear()

                ' The connection string targets the selected database, so
                ' information_schema.tables returns that database's tables and views, by name
                ' only.
                Dim sCon As String = SqlHelper.BuildSQLConnectionString(ServerTextEdit.Text,
                                                                        UserNameTextEdit.Text,
                                                                        PasswordTextEdit.Text,
                                                                        CStr(DataBaseNameComboBoxEdit.SelectedItem))
                Dim sQuery As String
                Dim scon_DB As New SqlConnection(sCon)

                Using (scon_DB)
                    scon_DB.Open()
                    sQuery = "select table_name from information_schema.tables;"
                    Dim dr_DB As SqlCommand = New SqlCommand(sQuery, scon_DB)
                    Dim mdr_DB As SqlDataReader = dr_DB.ExecuteReader()

                    While mdr_DB.Read()
                        'Agrega cada una de las tablas al ComboBoxEdit "TableNameComboBoxEdit".
                        TableNameComboBoxEdit.Properties.Items.Add(mdr_DB(0).ToString)
                    End While
                    scon_DB.Close()
                End Using
            Catch ex As Exception
                If splashScreenManager.IsSplashFormVisible Then
                    splashScreenManager.CloseWaitForm()
                End If

                MessageBox.Show(String.Format("La respuesta del servidor fue la siguiente: {0}", ex.Message), "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                If splashScreenManager.IsSplashFormVisible Then
                    splashScreenManager.CloseWaitForm()
                End If

                SetProgramMessage(String.Empty)
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If

    End Sub

    ''' <summary>
    ''' This handler does not check bEnableEvents, so it also runs when FillControls assigns the
    ''' saved table. Clearing the list, which sets SelectedIndex to -1, stops at the early Return.
    ''' </summary>
    Private Sub TableNameComboBoxEdit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TableNameComboBoxEdit.SelectedIndexChanged

        If TableNameComboBoxEdit.SelectedIndex < 0 Then
            Return
        End If

        Cursor = Cursors.WaitCursor

        Dim splashScreenManager As SplashScreenManager
        splashScreenManager = New SplashScreenManager(Me, GetType(WaitForm1), True, True)

        Try
            splashScreenManager.ShowWaitForm()
            splashScreenManager.SetWaitFormCaption("Espere un momento.")
            splashScreenManager.SetWaitFormDescription("Cargando Columnas...")

            ' ReadControls copies the selections into ServerConfig, merges the layout field
            ' template, loads the table's columns into the grid's combo editor and binds the grid.
            ReadControls()

            ' GUARDA LA CONFIGURACIÓN EN SQL
            Dim InterfazSql As New CLS_InterfazSql_BAL
            Try
                ' Errors from LayoutCheckConfig are ignored here so that simply picking a table
                ' does not interrupt the user. The save button runs the same call and reports its
                ' errors.
                InterfazSql.LayoutCheckConfig(ServerConfig, ConfigId, ConfigKey)
            Catch ex As Exception
                ' Do Nothing
            End Try

        Catch ex As Exception
            If splashScreenManager.IsSplashFormVisible Then
                splashScreenManager.CloseWaitForm()
            End If

            MessageBox.Show(String.Format("TableNameComboBoxEdit_SelectedIndexChanged: {0}", ex.Message), "Información",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Cursor = Cursors.Default
            If splashScreenManager.IsSplashFormVisible Then
                splashScreenManager.CloseWaitForm()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Paints a row salmon when its BindingFieldName is not among the columns of the selected
    ''' table. For example, with columns {Id, Name}, a row mapped to "Code" is highlighted, and so
    ''' is a row whose mapping is empty.
    ''' </summary>
    Private Sub BindingFieldsGridView_RowStyle(sender As Object, e As RowStyleEventArgs) Handles BindingFieldsGridView.RowStyle

        Try
            Dim sBindingFieldName = CStr(BindingFieldsGridView.GetRowCellValue(e.RowHandle, "BindingFieldName"))

            If Not BindingFieldsRepositoryItemComboBox.Items.Contains(sBindingFieldName) Then
                e.Appearance.BackColor = Color.LightSalmon
            End If
        Catch
            ' do nothing
        End Try

    End Sub

#End Region

#Region "MÉTODOS DEL FORMULARIO"

    ''' [ ACTUALIZAR_INFORMACION_DE_CONFIGURACION ] ---------------------------------------------------
    Private Sub FillControls()

        Try
            ' Controls are filled only when a saved entry matches both ConfigId and ConfigKey.
            ' Otherwise they stay blank for the user to enter.
            If ServerConfig.ServerConfig.Count > 0 Then

                Dim mServerConfig As CLS_ExternalTable_InfoServerConfig = ServerConfig.ServerConfig.Find(
                    Function(x) x.Id = ConfigId AndAlso x.Key = ConfigKey)

                If mServerConfig IsNot Nothing Then

                    With mServerConfig
                        ServerTextEdit.Text = .Server
                        UserNameTextEdit.Text = .UserName
                        PasswordTextEdit.Text = .Password
                        ' The order matters: the database list must be loaded before the saved
                        ' database is selected. Selecting it raises SelectedIndexChanged, which
                        ' loads the tables when bEnableEvents is True. Selecting the table then
                        ' raises the table handler, which binds the grid.
                        DataBaseNameComboBoxEdit_Enter(DataBaseNameComboBoxEdit, Nothing)
                        DataBaseNameComboBoxEdit.SelectedItem = .DataBaseName
                        TableNameComboBoxEdit.SelectedItem = .TableName
                    End With

                End If
            End If

        Catch ex As Exception
            ' The exception is rewrapped with the method name, and the Load handler shows it.
            Throw New Exception(String.Format("FillControls: {0}", ex.Message))
        End Try

    End Sub

    ''' [ ACTUALIZA EL CONTENIDO DE SERVERCONFIG ] ----------------------------------------------------
    Private Sub ReadControls()

        Try
            ' ACTUALIZA CONFIGURACIÓN
            '---------------------------------------------------------------------------------------------
            Dim CurrentServerConfig As CLS_ExternalTable_InfoServerConfig = Nothing

            ' Finds this form's entry, or appends a new one with the same Id and Key, so each save
            ' updates a single entry instead of adding duplicates.
            If ServerConfig.ServerConfig.Count > 0 Then
                CurrentServerConfig = ServerConfig.ServerConfig.Find(Function(x) x.Id = ConfigId AndAlso x.Key = ConfigKey)
            End If

            If CurrentServerConfig Is Nothing Then
                CurrentServerConfig = New CLS_ExternalTable_InfoServerConfig() With {
                                                        .Id = ConfigId,
                                                        .Key = ConfigKey}
                ServerConfig.ServerConfig.Add(CurrentServerConfig)
            End If

            With CurrentServerConfig
                .Id = ConfigId
                .Server = ServerTextEdit.Text.Trim
                .UserName = UserNameTextEdit.Text.Trim
                .Password = PasswordTextEdit.Text.Trim
                ' SelectedItem is an Object, so Trim is called late-bound. If nothing is selected,
                ' this throws, and the exception surfaces through the Catch below with the
                ' "ReadControls:" prefix.
                .DataBaseName = DataBaseNameComboBoxEdit.SelectedItem.Trim
                .TableName = TableNameComboBoxEdit.SelectedItem.Trim
            End With

            ' OBTIENE LA VINCULACIÓN GUARDADA PARA LA RUTA Y CONFIGURACIÓN ACTUAL
            '---------------------------------------------------------------------------------------------
            If ServerConfig.BindingFields Is Nothing Then
                ServerConfig.BindingFields = New List(Of CLS_ExternalTable_InfoBindingFields)
            End If

            Dim currentBindingFieldsValue As CLS_ExternalTable_InfoBindingFields = Nothing
            ' Looks up the field mappings saved earlier for this Id and Key pair, which may be
            ' Nothing the first time.
            currentBindingFieldsValue = ServerConfig.BindingFields.Find(Function(x) x.ConfigId = ConfigId AndAlso x.ConfigKey = ConfigKey)

            ' OBTIENE LA VINCULACIÓN PRECONFIGURADA PARA EL CONTROL ACTUAL
            Dim layoutTemplateValue As CLS_ExternalTable_InfoBindingFields = Nothing
            layoutTemplateValue = CLS_InterfazSql_BAL.GetLayoutBindingFields

            ' SI NO SE CREO, SE AGREGA
            ' SI EXISTE SE MEZCLA CON LOS POSIBLES CAMBIOS
            If currentBindingFieldsValue Is Nothing Then
                ' On first use, the template returned by GetLayoutBindingFields becomes this
                ' form's mapping after it is tagged with ConfigId and ConfigKey.
                currentBindingFieldsValue = layoutTemplateValue
                With currentBindingFieldsValue
                    .ConfigId = ConfigId
                    .ConfigKey = ConfigKey
                End With

                ServerConfig.BindingFields.Add(currentBindingFieldsValue)
            Else

                ' Merges by FieldName: template fields missing from the saved mapping are
                ' appended, and saved fields are never removed or overwritten. For example, saved
                ' {A, B} merged with template {A, C} gives {A, B, C}, and A keeps its saved
                ' binding.
                For Each BF In layoutTemplateValue.Field
                    Dim bfValue = BF
                    If currentBindingFieldsValue.Field.Find(Function(x) x.FieldName = bfValue.FieldName) Is Nothing Then
                        currentBindingFieldsValue.Field.Add(bfValue)
                    End If
                Next

            End If

            ' OBTIENE LAS COLUMNAS
            Dim DBConnString As String = SqlHelper.BuildSQLConnectionString(
                                            CurrentServerConfig.Server,
                                            CurrentServerConfig.UserName,
                                            CurrentServerConfig.Password,
                                            CurrentServerConfig.DataBaseName)

            Dim BAL = New CLS_InterfazSql_BAL With {
                            .ConnectionString = DBConnString}
            Dim SapFields = BAL.GetTableColumns(CurrentServerConfig.TableName, DBConnString)

            BindingFieldsRepositoryItemComboBox.Items.Clear()
            ' These column names become the choices in the grid's combo editor, and they are the
            ' list RowStyle checks each row's BindingFieldName against.
            BindingFieldsRepositoryItemComboBox.Items.AddRange(SapFields)

            ' ASIGNA EL CONTENIDO DEL GRID A LA TABLA
            BindingFieldsGridControl.DataSource = currentBindingFieldsValue.Field

        Catch ex As Exception
            Throw New Exception(String.Format("ReadControls: {0}", ex.Message))
        End Try

    End Sub

    ''' [ VERIFICA LA INFORMACIÓN ] --------------------------------------------------------------------
    Private Function FormIsValid() As Boolean

        Try
            If String.IsNullOrWhiteSpace(ServerTextEdit.Text) Then
                ServerTextEdit.Focus()
                MessageBox.Show("Falta definir el Servidor.", "Información",
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If String.IsNullOrWhiteSpace(UserNameTextEdit.Text) Then
                UserNameTextEdit.Focus()
                MessageBox.Show("No se ha indicado el nombre del usuario.", "Información",
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If String.IsNullOrWhiteSpace(PasswordTextEdit.Text) Then
                PasswordTextEdit.Focus()
                MessageBox.Show("No se ha indicado la contraseña de acceso..", "Información",
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If DataBaseNameComboBoxEdit.SelectedIndex < 0 Then
                DataBaseNameComboBoxEdit.Focus()
                MessageBox.Show("No se ha seleccionado una base de datos.", "Información",
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If TableNameComboBoxEdit.SelectedIndex < 0 Then
                TableNameComboBoxEdit.Focus()
                MessageBox.Show("No se ha seleccionado una tabla.", "Información",
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

    ''' [ VERIFICA LA CONEXIÓN Y ACCESO A LA TABLA ] ---------------------------------------------------
    Private Function CheckConnection() As Boolean

        Try
            Dim sCon As String = SqlHelper.BuildSQLConnectionString(ServerTextEdit.Text,
                                                                    UserNameTextEdit.Text,
                                                                    PasswordTextEdit.Text,
                                                                    CStr(DataBaseNameComboBoxEdit.SelectedItem))
            Dim sQuery As String
            Dim scon_DB As New SqlConnection(sCon)

            Using (scon_DB)
                scon_DB.Open()
                ' "top 0" returns no rows, only the result schema, so the query just proves the
                ' table exists and is readable. Each "]" is doubled inside the brackets, so a
                ' table named a]b becomes [a]]b].
                sQuery = String.Format("select top 0 * from [{0}]", Convert.ToString(TableNameComboBoxEdit.SelectedItem).Replace("]", "]]"))
                Dim dr_DB As SqlCommand = New SqlCommand(sQuery, scon_DB)
                Dim mdr_DB As SqlDataReader = dr_DB.ExecuteReader()
                scon_DB.Close()
            End Using

            ' Reaching this line means both the open and the query succeeded. The reader's
            ' contents are never used.
            Return True

        Catch ex As Exception
            MessageBox.Show(String.Format("La respuesta del servidor fue la siguiente: {0}", ex.Message), "Información",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

    End Function

#End Region

End Class
