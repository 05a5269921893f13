Imports System.Data.SqlClient
Imports LORVAVEX.PROCNASA.DataAccess

Namespace FenreVik
''' <summary>
''' Users of one group (IdGrupo, the GROUPID of table USUARIOS in the passwords database): lists
''' them and adds new ones to that group.
''' </summary>
Public Class xGDC420010

    ''' <summary>
    ''' Shows the users whose GROUPID equals IdGrupo and inserts new ones into the same group
    ''' through the CONN_STRING_PASS connection. IdGrupo must be set before the form loads, because
    ''' Load queries with it at once, and every insert writes it as the new user's GROUPID. After
    ''' each successful insert LoadUsers runs again, so the grid reflects the table.
    ''' </summary>
    Public Property IdGrupo As Integer

    Private Sub xGDC420010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Name
        LoadUsers()
    End Sub

    Private Sub LoadUsers()
        UsersGridControl.DataSource = SqlHelper.ExecuteDatatable("SELECT LOGIN, NOMBRE, INICIALES, PUESTO FROM USUARIOS WHERE GROUPID = @GROUPID ORDER BY LOGIN",
                                                                 PROCNASA.GLOBAL.CONFIG.CONN_STRING_PASS, New SqlParameter("@GROUPID", SqlDbType.Int) With {.Value = IdGrupo})
    End Sub

    Private Sub AddBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddBarButtonItem.ItemClick
        Try
            ' The login must have non-blank text, while the password only has to be non-empty: a
            ' password of spaces passes and is stored as typed, without trimming.
            If String.IsNullOrWhiteSpace(LoginTextEdit.Text) OrElse String.IsNullOrEmpty(PasswordTextEdit.Text) Then
                MessageBox.Show("Capture el usuario y la contraseña.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Checks the trimmed login, which is the same value inserted below; a non-Nothing
            ' result stops the insert.
            If PROCNASA.Classes.CLS_USUARIO.GetUsuaurioByLogin_(LoginTextEdit.Text.Trim()) IsNot Nothing Then
                MessageBox.Show("El usuario ya existe.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' CInt rounds the spin value to the nearest integer with halves going to even, so 2.5
            ' becomes 2 and 3.5 becomes 4.
            SqlHelper.ExecuteNonQuery("INSERT INTO USUARIOS (LOGIN, PASSWORD, NOMBRE, INICIALES, GROUPID, PUESTO) VALUES (@LOGIN, @PASSWORD, @NOMBRE, @INICIALES, @GROUPID, @PUESTO)",
                                      PROCNASA.GLOBAL.CONFIG.CONN_STRING_PASS,
                                      New SqlParameter("@LOGIN", SqlDbType.NVarChar, 50) With {.Value = LoginTextEdit.Text.Trim()},
                                      New SqlParameter("@PASSWORD", SqlDbType.NVarChar, 100) With {.Value = PasswordTextEdit.Text},
                                      New SqlParameter("@NOMBRE", SqlDbType.NVarChar, 150) With {.Value = NombreTextEdit.Text.Trim()},
                                      New SqlParameter("@INICIALES", SqlDbType.NVarChar, 10) With {.Value = InicialesTextEdit.Text.Trim()},
                                      New SqlParameter("@GROUPID", SqlDbType.Int) With {.Value = IdGrupo},
                                      New SqlParameter("@PUESTO", SqlDbType.Int) With {.Value = CInt(PuestoSpinEdit.Value)})
            ' Only the text fields are cleared; PuestoSpinEdit keeps its value for the next user.
            LoginTextEdit.Text = String.Empty
            PasswordTextEdit.Text = String.Empty
            NombreTextEdit.Text = String.Empty
            InicialesTextEdit.Text = String.Empty
            LoadUsers()
            MessageBox.Show("Usuario agregado.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Any failure, including one in the duplicate check or the insert, is reported with
            ' the method name and leaves the entered fields as they were.
            MessageBox.Show(String.Format("AddBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
End Namespace
