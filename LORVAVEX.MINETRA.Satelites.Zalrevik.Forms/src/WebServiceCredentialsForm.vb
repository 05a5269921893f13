' Manages two XML settings files for a DevExpress form: a credentials file holding a user, an
' encrypted password and an in-production flag, and MultiEmpresaConfig.xml, which maps each RFC to
' a project Id. On load, the form fills its editors from the credentials file if one exists, fills
' the project lookup from CLS_Project, and binds the grid to the list read from
' MultiEmpresaConfig.xml. Adding or deleting a mapping changes that bound list, saves it, and
' refreshes the grid. The bEnableEvents flag blocks the button handlers until loading finishes and
' while one of them is running.
Option Strict On
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.My.Resources
Imports LORVAVEX.PROCNASA.BusinessLayer


Public Class WebServiceCredentialsForm
    ''' <summary>
    ''' A relative name, so the file is read and written in the process's current directory, the
    ''' same folder the multi-company file uses.
    ''' </summary>
    Public Const FileConfigName As String = "ConnectionWSConfig.xml"

    ''' <summary>
    ''' Returns the RFC/ProjectId pairs in MultiEmpresaConfig.xml, or an empty list when the file
    ''' holds no ImportacionZalrevik rows.
    ''' </summary>
    Public Shared Function CargarConfiguracionMultiempresa() As List(Of EmpresaProjectConfig)
        Dim CONFIG_FILE_NAME As String
        Dim iPGOConfig As Data.DataSet = Nothing
        Try
            CONFIG_FILE_NAME = Path.Combine(Environment.CurrentDirectory, "MultiEmpresaConfig.xml")
            ' A missing file is first created empty, so ReadXml below always has a file to read.
            If Not File.Exists(CONFIG_FILE_NAME) Then
                Call GuardarConfiguracionMultiempresa(Nothing)
            End If

            iPGOConfig = New Data.DataSet("MultiEmpresaConfig")
            iPGOConfig.ReadXml(CONFIG_FILE_NAME)
            Dim ProjectsConfig As New List(Of EmpresaProjectConfig)

            ' Writing an empty table produces only the root element, which ReadXml turns into a
            ' DataSet with no ImportacionZalrevik table, hence the Contains check.
            If iPGOConfig.Tables.Contains("ImportacionZalrevik") AndAlso iPGOConfig.Tables("ImportacionZalrevik").Rows.Count > 0 Then
                For Each dr As Data.DataRow In iPGOConfig.Tables("Importacionzalrevik").Rows()
                    ProjectsConfig.Add(New EmpresaProjectConfig With {.RFC = CStr(dr("RFC")), .ProjectId = CInt(dr("ProjectId"))})
                Next
            End If
            Return ProjectsConfig
        Catch ex As Exception
            ' Any failure is rethrown as a new exception whose message is prefixed with this
            ' method's name; only the original message is kept.
            Throw New Exception($"CargarConfiguracionMultiempresa: {ex.Message}")
        Finally
            If iPGOConfig IsNot Nothing Then iPGOConfig.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites MultiEmpresaConfig.xml with the given pairs. Passing Nothing writes a file with
    ''' no rows, which is how the loader creates a missing file.
    ''' </summary>
    Public Shared Sub GuardarConfiguracionMultiempresa(ProjectsConfig As List(Of EmpresaProjectConfig))
        Dim iPGOConfig As Data.DataSet = Nothing
        Dim iPGOTable As Data.DataTable = Nothing
        Try
            Dim CONFIG_FILE_NAME = Path.Combine(Environment.CurrentDirectory, "MultiEmpresaConfig.xml")
            iPGOConfig = New Data.DataSet("MultiEmpresaConfig")
            ' The table and column names must match what CargarConfiguracionMultiempresa reads
            ' back via dr("RFC") and dr("ProjectId").
            iPGOTable = New Data.DataTable("ImportacionZalrevik")
            iPGOTable.Columns.Add("RFC", GetType(String))
            iPGOTable.Columns.Add("ProjectId", GetType(Integer))
            If ProjectsConfig IsNot Nothing Then
                For Each pr As EmpresaProjectConfig In ProjectsConfig
                    iPGOTable.Rows.Add(pr.RFC.ToString, pr.ProjectId)
                Next
            End If

            iPGOConfig.Tables.Add(iPGOTable)
            ' Since the table belongs to the DataSet, the root element is MultiEmpresaConfig with
            ' one ImportacionZalrevik element per row.
            iPGOTable.WriteXml(CONFIG_FILE_NAME)
        Catch ex As Exception
            Throw New Exception($"GuardarConfiguracionMultiempresa: {ex.Message}")
        Finally
            If iPGOTable IsNot Nothing Then iPGOTable.Dispose()
            If iPGOConfig IsNot Nothing Then iPGOConfig.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the user first and then the password, focusing the first editor that is empty or only
    ''' whitespace, so at most one message is shown per call.
    ''' </summary>
    Private Function FormIsValid() As Boolean
        Try
            If String.IsNullOrWhiteSpace(UserTextEdit.Text) Then
                UserTextEdit.Focus()
                MessageBox.Show("Falta definir el usuario. ", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If
            If String.IsNullOrWhiteSpace(PasswordTextEdit.Text) Then
                PasswordTextEdit.Focus()
                MessageBox.Show("Falta definir la contraseña. ", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the editors from the credentials file. The elements are read by position, not by name,
    ''' so they must stay in the order SaveBarButtonItem writes them: User, Password, InProduction.
    ''' </summary>
    Private Sub ReadControls()
        Try
            Using Reader = XmlReader.Create(FileConfigName)
                ' Throws if the root element is not ConfiguracionWs, which surfaces as the Load
                ' handler's error message.
                Reader.ReadStartElement("ConfiguracionWs")
                UserTextEdit.Text = Reader.ReadElementContentAsString()
                PasswordTextEdit.Text = CLS_Encryption.Decrypt(Reader.ReadElementContentAsString())
                ' The stored text comes from Boolean.ToString, for example "True", which CBool
                ' converts back.
                InProductionCheckEdit.Checked = CBool(Reader.ReadElementContentAsString())
                Reader.Close()
            End Using
        Catch ex As Exception
            Throw New Exception($"ReadControls: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the project lookup from the projects CLS_Project deserializes; if there are none, the
    ''' lookup is left without a data source.
    ''' </summary>
    Private Sub LoadProjectsFromLicense()
        Dim Project As New CLS_Project
        Dim ProjectInfoList As List(Of CLS_ProjectInfo) = Project.DeserializeProjects
        If ProjectInfoList IsNot Nothing AndAlso ProjectInfoList.Count > 0 Then
            Dim ProjectDataTable As New DataTable
            ProjectDataTable.Columns.Add("Id", GetType(Integer))
            ProjectDataTable.Columns.Add("Proyecto", GetType(String))
            For Each itemProjecto In ProjectInfoList
                ProjectDataTable.Rows.Add(itemProjecto.Id, itemProjecto.ConfigurationName)
            Next

            ' The lookup's value is the numeric Id, which the OK handler compares against and
            ' stores, while the user sees the Proyecto name.
            ProjectIdLookUpEdit.Properties.DataSource = ProjectDataTable
            ProjectIdLookUpEdit.Properties.ValueMember = "Id"
            ProjectIdLookUpEdit.Properties.DisplayMember = "Proyecto"
            ProjectIdLookUpEdit.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
            ' One drop-down row per project, so the whole list shows without scrolling.
            ProjectIdLookUpEdit.Properties.DropDownRows = ProjectInfoList.Count
            ProjectIdLookUpEdit.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
            ' Column index 1 is Proyecto, so typing autocompletes on the project name rather than
            ' the Id.
            ProjectIdLookUpEdit.Properties.AutoSearchColumnIndex = 1
        End If
    End Sub

    Private Sub WebServiceCredentialsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not bStart Then Exit Sub
        bStart = True
        Cursor = Cursors.WaitCursor
        Try
            FormNameBarStaticItem.Caption = Name
            ' Credentials are read only when the file exists, so on a first run the editors stay
            ' blank.
            If File.Exists(FileConfigName) Then ReadControls()
            LoadProjectsFromLicense()
            ProjectsGridControl.DataSource = CargarConfiguracionMultiempresa()
        Catch ex As Exception
            MessageBox.Show($"WebServiceCredentialsForm_Load: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor = Cursors.Default
            bStart = False
            ' Opens the button handlers, which exit immediately while bEnableEvents is False.
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Adds one RFC/project pair after checking that both values are filled in and that neither is
    ''' already used. An Exit Sub inside the Try still runs the Finally, which restores the cursor
    ''' and re-enables events.
    ''' </summary>
    Private Sub OkSimpleButton_Click(sender As Object, e As EventArgs) Handles OkSimpleButton.Click
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Try
            Cursor = Cursors.WaitCursor
            If String.IsNullOrEmpty(RFCTextEdit.Text) Then
                RFCTextEdit.Focus()
                MessageBox.Show("Falta capturar el RFC.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            If String.IsNullOrEmpty(CStr(ProjectIdLookUpEdit.EditValue)) Then
                ProjectIdLookUpEdit.Focus()
                MessageBox.Show("Falta capturar el Id del Proyecto.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' This is the same list object the grid is bound to, so adding to it changes the
            ' grid's data directly; RefreshDataSource only redraws it.
            Dim ProjectsConfig As List(Of EmpresaProjectConfig) = TryCast(ProjectsGridControl.DataSource, List(Of EmpresaProjectConfig))
            Dim realExist = ProjectsConfig.Find(Function(x) x.ProjectId = CInt(ProjectIdLookUpEdit.EditValue))
            If realExist IsNot Nothing Then
                MessageBox.Show($"El IdProyecto [{ProjectIdLookUpEdit.EditValue}] ya está en uso", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            Dim realExist2 = ProjectsConfig.Find(Function(x) x.RFC = RFCTextEdit.Text)
            If realExist2 IsNot Nothing Then
                MessageBox.Show($"La empresa [{RFCTextEdit.Text}] ya está en uso", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ProjectsConfig.Add(New EmpresaProjectConfig With {.RFC = RFCTextEdit.Text, .ProjectId = CInt(ProjectIdLookUpEdit.EditValue)})
            ' The file is saved before the editors are cleared, so the values being saved are
            ' still the ones that were validated.
            Call GuardarConfiguracionMultiempresa(ProjectsConfig)
            RFCTextEdit.Text = ""
            ProjectIdLookUpEdit.EditValue = ""
            MessageBox.Show("Proyecto agregado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ProjectsGridControl.RefreshDataSource()
        Catch ex As Exception
            MessageBox.Show($"OkSimpleButton_Click: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub


    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            ' Events are enabled only while focus moves to the ribbon, so handlers raised by
            ' leaving the current editor run normally; they are blocked again before the save.
            bEnableEvents = True
            RibbonControl.Focus()
            bEnableEvents = False
            If FormIsValid() Then
                SetProgramMessage("Guardando configuración...")
                ' Writes the three elements in the fixed order ReadControls expects, encrypting
                ' the password with CLS_Encryption before it is stored.
                Dim Writer = XmlWriter.Create(FileConfigName)
                Writer.WriteStartElement("ConfiguracionWs")
                Writer.WriteElementString("User", UserTextEdit.Text)
                Writer.WriteElementString("Password", CLS_Encryption.Encrypt(PasswordTextEdit.Text))
                Writer.WriteElementString("InProduction", InProductionCheckEdit.Checked.ToString)
                Writer.WriteEndElement()
                Writer.Close()
                MessageBox.Show("Configuración guardada correctamente. ", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ' Closing inside the Try still lets the Finally clear the status message and
                ' restore the cursor.
                Close()
            End If
        Catch ex As Exception
            MessageBox.Show($"SaveBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            SetProgramMessage(String.Empty)
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Accepts an empty value; otherwise the text must be 12 or 13 characters and match the
    ''' pattern. For example, ABCD800101AB1 has four letters, six digits and three alphanumerics, 13
    ''' in all, and passes. ABC800101 matches the pattern without the optional suffix but is only 9
    ''' characters, so the length check rejects it.
    ''' </summary>
    Private Sub RFCTextEdit_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles RFCTextEdit.Validating
        Dim txt As DevExpress.XtraEditors.TextEdit = TryCast(sender, DevExpress.XtraEditors.TextEdit)
        If String.IsNullOrEmpty(txt.Text) Then
            Exit Sub
        End If
        Dim errorText As String = String.Empty
        If txt.Text.Length <> 12 AndAlso txt.Text.Length <> 13 Then
            errorText = "Debe escribir un RFC válido. Ejemplo: ABCD800101AB1"
        End If
        Dim pattern As String = "^[A-Z&]{3,4}(\d{6})(([A-Z0-9]){3})?$"
        Dim match As Match = Regex.Match(txt.Text, pattern)

        If Not match.Success Then
            errorText = "Debe escribir un RFC válido. Ejemplo: ABCD800101AB1"
        End If

        If Not String.IsNullOrEmpty(errorText) Then
            ' Cancelling keeps focus in the RFC editor until the value is valid or empty.
            e.Cancel = True
        End If
    End Sub

    Private Sub DeleteSimpleButton_Click(sender As Object, e As EventArgs) Handles DeleteSimpleButton.Click
        If MessageBox.Show($"¿Realmente desea eliminar este proyecto de la configuración?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            If ProjectsGridView IsNot Nothing AndAlso ProjectsGridView.RowCount > 0 Then
                ' Removes the first selected row, which also removes that item from the bound list
                ' before the list is saved.
                ProjectsGridView.DeleteRow(ProjectsGridView.GetSelectedRows()(0))
                Dim ProjectsConfig As List(Of EmpresaProjectConfig) = TryCast(ProjectsGridControl.DataSource, List(Of EmpresaProjectConfig))
                GuardarConfiguracionMultiempresa(ProjectsConfig)
                ' Reloading from the file just written leaves the grid bound to a fresh list that
                ' matches what is on disk.
                ProjectsGridControl.DataSource = CargarConfiguracionMultiempresa()
            Else
                MessageBox.Show("No existen registros que eliminar", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub
End Class
