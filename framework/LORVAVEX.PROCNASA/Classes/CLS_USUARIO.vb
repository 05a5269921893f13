Imports System.Data.SqlClient
Imports LORVAVEX.PROCNASA.DataAccess

Namespace Classes

    ''' <summary>
    ''' A user of the system, kept in table USUARIOS of the passwords database (GLOBAL.CONFIG.CONN_STRING_PASS).
    ''' The password is compared exactly as the table stores it.
    ''' </summary>
    Public Class CLS_USUARIO

        Public Property Login As String = String.Empty
        Public Property Password As String = String.Empty
        Public Property Nombre As String = String.Empty
        Public Property Iniciales As String = String.Empty
        Public Property GroupId As Integer
        Public Property Puesto As Integer

        Private Const SelectByLogin As String =
            "SELECT LOGIN, PASSWORD, NOMBRE, INICIALES, GROUPID, PUESTO FROM USUARIOS WHERE LOGIN = @LOGIN"

        ''' <summary>True when the login exists and its stored password equals the one given (case-sensitive).</summary>
        Public Shared Function ExistUsuario_(login As String, password As String) As Boolean
            Dim user As CLS_USUARIO = GetUsuaurioByLogin_(login)
            Return user IsNot Nothing AndAlso password IsNot Nothing AndAlso String.Equals(user.Password, password, StringComparison.Ordinal)
        End Function

        ''' <summary>The user with that login, or Nothing.</summary>
        Public Shared Function GetUsuaurioByLogin_(login As String) As CLS_USUARIO
            If String.IsNullOrEmpty(login) Then Return Nothing
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(SelectByLogin, [GLOBAL].CONFIG.CONN_STRING_PASS,
                                                             New SqlParameter("@LOGIN", SqlDbType.NVarChar, 50) With {.Value = login})
            If dt.Rows.Count = 0 Then Return Nothing
            Dim row As DataRow = dt.Rows(0)
            Return New CLS_USUARIO With {
                .Login = Text(row("LOGIN")),
                .Password = Text(row("PASSWORD")),
                .Nombre = Text(row("NOMBRE")),
                .Iniciales = Text(row("INICIALES")),
                .GroupId = If(IsDBNull(row("GROUPID")), 0, Convert.ToInt32(row("GROUPID"))),
                .Puesto = If(IsDBNull(row("PUESTO")), 0, Convert.ToInt32(row("PUESTO")))
            }
        End Function

        Private Shared Function Text(value As Object) As String
            Return If(IsDBNull(value), String.Empty, Convert.ToString(value))
        End Function

    End Class

End Namespace
