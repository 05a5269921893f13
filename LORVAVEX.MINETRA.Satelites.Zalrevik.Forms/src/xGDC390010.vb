' Lists stored connection settings in a grid with check-mark selection and lets the user add,
' edit, delete, import from or test them. Load checks the login and that a company is configured,
' hides the multi-company columns when m_MultiEmpresa is 0, binds the grid through
' LoadConf_FenreVik and builds the selection helper. Each button reads the checked rows'
' DataRowView columns and hands them to xGDC370010 (modal editor) or xGDC380010 (non-modal, Test 0
' for import, 1 for test). MultiEmpresa must be set before the form loads, since it decides the
' visible columns, the dialog sizes and which rows are fetched.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Services.ADO
Imports LORVAVEX.MINETRA.CoreFoundation.Services.Enumerations
Imports LORVAVEX.MINETRA.CoreFoundation.Services.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.Services.IOUtilities
Imports LORVAVEX.MINETRA.CoreFoundation.Services.PresentationLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Services.Utilities
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Utilities
Imports LORVAVEX.PROCNASA.[GLOBAL]

Public Class xGDC390010

    ''' <summary>
    ''' Created only at the end of Load, over ListaGridView; every handler reads the checked rows
    ''' through SelectedCount and GetSelectedRow(index).
    ''' </summary>
    Private TempGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' The field and the property share one value; Load, import and test read the field, while add,
    ''' modify and loading read the property. Load treats any nonzero value as multi-company, but
    ''' the dialog sizes and the import/test branches compare with 1 exactly, so a value of 2 shows
    ''' the columns yet gets the narrow editor and neutral multi-company values.
    ''' </summary>
    Public m_MultiEmpresa As Integer = 0
    Public Property MultiEmpresa() As Integer
        Get
            Return m_MultiEmpresa
        End Get
        Set(ByVal value As Integer)
            m_MultiEmpresa = value
        End Set
    End Property
    Private Sub xGDC390010_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Only this login keeps add, modify and delete enabled; import and test stay available to
        ' every user.
        If gUsuario.Login <> "LORVAVEX" Then
            EliminarBarButtonItem.Enabled = False
            ModificarBarButtonItem.Enabled = False
            AgregarBarButtonItem.Enabled = False
        End If

        Dim compania As New CLS_CompaniaBAL
        Dim Comp As New CLS_CompaniaInfo
        ' The looked-up info replaces the new instance; Nothing means no company is configured, so
        ' the form closes and Exit Sub skips the grid binding and the selection helper.
        Comp = compania.GetCompaniaInfo
        If Comp Is Nothing Then
            System.Windows.Forms.MessageBox.Show("No se ha Configurado la Empresa", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        ' Hiding keeps these columns in the data source, so ModificarBarButtonItem_ItemClick and
        ' the import and test handlers can still read them by name.
        If m_MultiEmpresa = 0 Then
            ListaGridView.Columns("Id_Proyecto").Visible = False
            ListaGridView.Columns("MultiEmpresa").Visible = False
            ListaGridView.Columns("LicenciaM").Visible = False
        Else
            Me.Text = Me.Text + " MultiEmpresa"
        End If


        FormNameBarStaticItem.Caption = Me.Name

        ' LoadConf_FenreVik returns Nothing when there are no rows, which leaves the grid empty.
        ListaGridControl.DataSource = LoadConf_FenreVik()
        ' Built after the DataSource is set so it attaches to the view that holds the loaded rows.
        TempGridCheckMarksSelection = New WinForms.Common.GridCheckMarksSelection(Me.ListaGridView)

    End Sub


    Private Sub AgregarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AgregarBarButtonItem.ItemClick
        Dim F As New xGDC370010
        F.Nuevo = True
        F.m_MultiEmpresa = m_MultiEmpresa
        ' A new record starts with the multi-company box checked in both modes.
        F.CheckEditMultiEmpresa.Checked = True
        ' Both sizes keep height 515; only MultiEmpresa = 1 gets the 702 width, any other value
        ' gets 374.
        If MultiEmpresa = 1 Then
            F.Height = 515
            F.Width = 702

        Else
            F.Height = 515
            F.Width = 374
        End If
        ' ShowDialog blocks, so the reload below runs only after the editor closes, whether or not
        ' it saved; clearing the checks drops marks tied to the old rows.
        F.ShowDialog()
        ListaGridControl.DataSource = LoadConf_FenreVik()
        TempGridCheckMarksSelection.ClearSelection()

    End Sub

    Private Sub ModificarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ModificarBarButtonItem.ItemClick
        ' With nothing checked the editor is never opened.
        If TempGridCheckMarksSelection.SelectedCount = 0 Then
            Dim Messg As String = "No se ha seleccionado Conexion a Modificar"
            Dim Caption As String = "Alerta"
            MessageBox.Show(Messg, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If TempGridCheckMarksSelection.SelectedCount = 1 Then
            Dim F As New xGDC370010
            F.Nuevo = False
            ' Every field comes from the first checked row; TryCast yields Nothing for a row that
            ' is not a DataRowView, and indexing Nothing would throw.
            F.txtservidor.Text = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("SERVIDOR")
            F.txtUsuario.Text = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("USR")
            F.txtpassword.Text = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("PASSWORD")
            F.DBComboBoxEdit.Text = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("DATABASE")
            F.txtNombreServicio.Text = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("SERVICE_NAME")
            F.txtPuerto.Text = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("PUERTO")
            F.txtProtocolo.Text = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("PROTOCOLO")
            ' NUM_DOC is the record key; the delete handler passes the same column to Delete.
            F.IDConexion = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("NUM_DOC")
            F.TipoComprobante = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ORIGEN")
            F.TextEditFuncion.EditValue = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FUNCION")
            F.TextEditSP.EditValue = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("PROCEDIMIENTO")
            F.TextEditPaquete.EditValue = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("PAQUETE")
            If MultiEmpresa = 1 Then
                F.Height = 515
                F.Width = 702
                ' The column value is compared with the text "True"; a match gives 1, anything
                ' else 0, which the checkbox takes as checked or unchecked.
                F.CheckEditMultiEmpresa.Checked = If(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("MultiEmpresa") = "True", 1, 0)
                F.TextEditLicencia.EditValue = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("LicenciaM")
                F.ProyectosLookUpEdit1.EditValue = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("Id_Proyecto")

            Else
                F.Height = 515
                F.Width = 374
            End If

            ' Passed after the fields are filled and before ShowDialog, so the editor knows the
            ' mode while it is shown.
            F.m_MultiEmpresa = m_MultiEmpresa
            F.ShowDialog()
            ListaGridControl.DataSource = LoadConf_FenreVik()
            TempGridCheckMarksSelection.ClearSelection()
        Else
            ' Two or more checked rows: the selection is cleared, so the user must check exactly
            ' one row again.
            Dim Messg As String = "Solo se Puede Modificar un registro ala vez"
            Dim Caption As String = "Alerta"
            MessageBox.Show(Messg, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TempGridCheckMarksSelection.ClearSelection()


        End If

    End Sub

    Private Sub EliminarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles EliminarBarButtonItem.ItemClick
        Dim B As New CLS_Conf_Import_SPBAL
        Dim Id As Integer

        If TempGridCheckMarksSelection.SelectedCount >= 1 Then
            Dim Result As DialogResult = MessageBox.Show("Desea eliminar las " & "Conexiones " & "Seleccionados?",
                     "Información",
                     MessageBoxButtons.YesNo,
                     MessageBoxIcon.Question)

            If Result = DialogResult.Yes Then
                ' Rows are deleted one at a time by NUM_DOC; the grid is reloaded only after the
                ' loop, so GetSelectedRow(j) still points at the rows the user checked. If a
                ' Delete throws, the remaining rows, the reload and the message are skipped.
                For j = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Id = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("NUM_DOC")
                    B.Delete(Id)
                Next
                ' The reload comes before the confirmation, so the grid already shows the
                ' remaining rows when the message appears.
                ListaGridControl.DataSource = LoadConf_FenreVik()
                MessageBox.Show("Conexiones Eliminadas", "Eliminar", MessageBoxButtons.OK)
                TempGridCheckMarksSelection.ClearSelection()
            End If


        Else
            Dim Messg As String = "No se ha seleccionado Conexion a Eliminar"
            Dim Caption As String = "Alerta"
            MessageBox.Show(Messg, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


    End Sub

    Private Sub ImportarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportarBarButtonItem.ItemClick
        Dim L_List As List(Of CLS_Conf_Import_SPInfo) = New List(Of CLS_Conf_Import_SPInfo)
        Dim CS As New CLS_Conf_Import_SPInfo


        If TempGridCheckMarksSelection.SelectedCount >= 1 Then

            For j = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                ' A fresh object per row keeps each list entry distinct; reusing CS would add the
                ' same object several times with only the last row's values.
                CS = New CLS_Conf_Import_SPInfo
                CS.Servidor = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("SERVIDOR")
                CS.USR = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("USR")
                CS.Password = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PASSWORD")
                CS.DataBase = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("DATABASE")
                CS.Service_Name = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("SERVICE_NAME")
                CS.Puerto = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PUERTO")
                CS.Protocolo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PROTOCOLO")
                CS.Origen = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("ORIGEN")
                CS.Funcion = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("FUNCION")
                CS.Procedimiento = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PROCEDIMIENTO")
                CS.Paquete = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PAQUETE")
                ' Outside multi-company mode the row's own values are ignored and the import gets
                ' False, an empty licence and project 0.
                If m_MultiEmpresa = 1 Then
                    CS.MultiEmpresa = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("MultiEmpresa")
                    CS.LicenciaM = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("LicenciaM")
                    CS.Id_Proyecto = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("Id_Proyecto")
                Else
                    CS.MultiEmpresa = False
                    CS.LicenciaM = String.Empty
                    CS.Id_Proyecto = 0
                End If

                L_List.Add(CS)
            Next
            ' Show does not block, so the selection is cleared at once and the grid is not
            ' reloaded here; Test = 0 marks an import run.
            Dim FC As New xGDC380010
            FC.m_MultiEmpresa = m_MultiEmpresa
            FC.List_dbConf = L_List
            FC.Test = 0
            FC.Show()
            TempGridCheckMarksSelection.ClearSelection()


        Else
            MessageBox.Show("No se ha seleccionado Conexion para iniciar importacion", "Importar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TempGridCheckMarksSelection.ClearSelection()
        End If

    End Sub


    ''' <summary>
    ''' Returns the table only when it has rows and Nothing otherwise; for example, 0 rows gives
    ''' Nothing and an empty grid. On an exception the message is shown and the function ends
    ''' without a Return, so VB returns Nothing as well.
    ''' </summary>
    Private Function LoadConf_FenreVik() As DataTable


        Dim BS_Conf_FenreVik As New CLS_Conf_Import_SPBAL
        Dim Lista As DataTable

        Try
            ' The current MultiEmpresa value is passed to the query that picks the rows.
            Lista = BS_Conf_FenreVik.GetEntityObjectList(MultiEmpresa)
            If Lista.Rows.Count > 0 Then
                Return Lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


    Private Sub BarButtonItemTest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemTest.ItemClick

        Dim LConexiones_ As List(Of CLS_Conf_Import_SPInfo) = New List(Of CLS_Conf_Import_SPInfo)
        Dim CS As New CLS_Conf_Import_SPInfo

        ' Exactly one checked row is required, so the loop runs once; the Else branch covers zero
        ' as well as two or more checked rows.
        If TempGridCheckMarksSelection.SelectedCount = 1 Then

            For j = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                CS = New CLS_Conf_Import_SPInfo
                CS.Servidor = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("SERVIDOR")
                CS.USR = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("USR")
                CS.Password = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PASSWORD")
                CS.DataBase = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("DATABASE")
                CS.Service_Name = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("SERVICE_NAME")
                CS.Puerto = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PUERTO")
                CS.Protocolo = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PROTOCOLO")
                CS.Origen = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("ORIGEN")
                CS.Funcion = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("FUNCION")
                CS.Procedimiento = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PROCEDIMIENTO")
                CS.Paquete = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("PAQUETE")
                ' Same mapping as the import handler, so a test and an import of the same row send
                ' identical settings.
                If m_MultiEmpresa = 1 Then
                    CS.MultiEmpresa = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("MultiEmpresa")
                    CS.LicenciaM = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("LicenciaM")
                    CS.Id_Proyecto = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), DataRowView)("Id_Proyecto")
                Else
                    CS.MultiEmpresa = False
                    CS.LicenciaM = String.Empty
                    CS.Id_Proyecto = 0
                End If
                LConexiones_.Add(CS)
            Next

            Dim C As New xGDC380010
            C.m_MultiEmpresa = m_MultiEmpresa
            C.List_dbConf = LConexiones_
            ' Test = 1 tells the shared form to run a test instead of an import; like the import
            ' it is shown non-modally and the selection is cleared right away.
            C.Test = 1
            C.Show()
            TempGridCheckMarksSelection.ClearSelection()

        Else
            MessageBox.Show("No se puede seleccionar mas de una Conexion para el Test", "Importar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TempGridCheckMarksSelection.ClearSelection()
        End If
    End Sub
End Class
