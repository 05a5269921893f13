Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

''' <summary>
''' Adds (Nuevo) or edits (IDConexion) one connection of the stored-procedure import listed by
''' xGDC390010: the Oracle server, the procedure, function and package to run and, in multi-company
''' mode (m_MultiEmpresa = 1, the wider window), the licence and project it belongs to.
''' </summary>
Public Class xGDC370010

    ''' <summary>
    ''' While True, the record is sent with Id 0. After a successful save this flips to False and
    ''' IDConexion holds the returned id, so a second save sends that id instead of 0.
    ''' </summary>
    Public Nuevo As Boolean = True
    ''' <summary>
    ''' Only the value 1 turns on the multi-company fields. Any other value treats the form as
    ''' single-company.
    ''' </summary>
    Public m_MultiEmpresa As Integer = 0
    ''' <summary>
    ''' Ignored while Nuevo is True.
    ''' </summary>
    Public IDConexion As Integer = 0
    ''' <summary>The origin (ORIGEN) of the vouchers this connection brings.</summary>
    Public TipoComprobante As String = String.Empty

    Private Sub xGDC370010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Name
        ' Preselects the origin the caller passed. The user may still change it before saving.
        OrigenComboBoxEdit.EditValue = TipoComprobante
        ' The project list is loaded only in multi-company mode.
        If m_MultiEmpresa = 1 Then LoadProjectsFromLicense()
    End Sub

    Private Sub LoadProjectsFromLicense()
        Dim ProjectInfoList As List(Of CLS_ProjectInfo) = (New CLS_Project).DeserializeProjects
        ' With no project list, the lookup is left as it was.
        If ProjectInfoList Is Nothing Then Exit Sub
        Dim ProjectDataTable As New DataTable
        ProjectDataTable.Columns.Add("Id", GetType(Integer))
        ProjectDataTable.Columns.Add("Proyecto", GetType(String))
        For Each Item In ProjectInfoList
            ProjectDataTable.Rows.Add(Item.Id, Item.ConfigurationName)
        Next
        ' The value is saved before the rebind and restored after it. A project preset by the
        ' caller stays selected when its id is among the loaded projects.
        Dim Current As Object = ProyectosLookUpEdit1.EditValue
        ProyectosLookUpEdit1.Properties.DataSource = ProjectDataTable
        ProyectosLookUpEdit1.Properties.ValueMember = "Id"
        ProyectosLookUpEdit1.Properties.DisplayMember = "Proyecto"
        ProyectosLookUpEdit1.EditValue = Current
    End Sub

    ''' <summary>
    ''' Every text field is trimmed except the password. When m_MultiEmpresa is not 1, MultiEmpresa
    ''' is False, LicenciaM is "" and Id_Proyecto is 0, whatever the controls hold. For example,
    ''' m_MultiEmpresa 0 with the box checked still gives MultiEmpresa False. A project lookup that
    ''' is empty or DBNull also gives 0.
    ''' </summary>
    Private Function ReadControls() As CLS_Conf_Import_SPInfo
        Return New CLS_Conf_Import_SPInfo With {
            .Id = If(Nuevo, 0, IDConexion),
            .Servidor = txtservidor.Text.Trim(), .USR = txtUsuario.Text.Trim(), .Password = txtpassword.Text,
            .DataBase = DBComboBoxEdit.Text.Trim(), .Service_Name = txtNombreServicio.Text.Trim(),
            .Puerto = txtPuerto.Text.Trim(), .Protocolo = txtProtocolo.Text.Trim(),
            .Origen = Convert.ToString(OrigenComboBoxEdit.EditValue),
            .Funcion = Convert.ToString(TextEditFuncion.EditValue), .Procedimiento = Convert.ToString(TextEditSP.EditValue),
            .Paquete = Convert.ToString(TextEditPaquete.EditValue),
            .MultiEmpresa = m_MultiEmpresa = 1 AndAlso CheckEditMultiEmpresa.Checked,
            .LicenciaM = If(m_MultiEmpresa = 1, Convert.ToString(TextEditLicencia.EditValue), String.Empty),
            .Id_Proyecto = If(m_MultiEmpresa = 1 AndAlso ProyectosLookUpEdit1.EditValue IsNot Nothing AndAlso Not IsDBNull(ProyectosLookUpEdit1.EditValue), CInt(ProyectosLookUpEdit1.EditValue), 0)}
    End Function

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            ' Only the server and user are required. Every other field may be saved blank.
            If String.IsNullOrWhiteSpace(txtservidor.Text) OrElse String.IsNullOrWhiteSpace(txtUsuario.Text) Then
                MessageBox.Show("Capture el servidor y el usuario.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim Info As CLS_Conf_Import_SPInfo = ReadControls()
            ' Save returns the stored id, which later saves reuse.
            IDConexion = (New CLS_Conf_Import_SPBAL).Save(Info)
            Nuevo = False
            MessageBox.Show("Conexión guardada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Only a successful save closes the modal dialog with OK. Failures keep it open with
            ' the values intact.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub TestBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles TestBarButtonItem.ItemClick
        Try
            ' The test uses the unsaved editor values. It uses the same protocol, server, port,
            ' service, user and password that the run form puts in its connection string.
            Dim Ok As Boolean = (New CLS_ImportTHFromView_BAL).TestConnection(txtProtocolo.Text.Trim(), txtservidor.Text.Trim(), txtPuerto.Text.Trim(), txtNombreServicio.Text.Trim(), txtUsuario.Text.Trim(), txtpassword.Text)
            MessageBox.Show(If(Ok, "La conexión se estableció correctamente.", "No fue posible establecer la conexión."), "Información", MessageBoxButtons.OK, If(Ok, MessageBoxIcon.Information, MessageBoxIcon.Warning))
        Catch ex As Exception
            ' A thrown error is shown with the server's message. A False result gets the generic
            ' failure text above.
            MessageBox.Show(String.Format("La respuesta del servidor fue la siguiente: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
