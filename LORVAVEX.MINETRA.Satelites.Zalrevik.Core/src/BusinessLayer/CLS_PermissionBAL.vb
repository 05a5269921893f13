Imports LORVAVEX.PROCNASA.Classes

Namespace BusinessLayer

    ''' <summary>The permissions of the signed-in user over Zalrevik and over AuditaNET (table PERMISOS, by system name).</summary>
    Public Class CLS_PermissionBAL

        Private Shared Function OverSystem(ByVal Sistema As String) As CLS_PERMISOS
            If PROCNASA.GLOBAL.gUsuario Is Nothing Then Return Nothing
            Return CLS_PERMISOS.GetPermisos_(PROCNASA.GLOBAL.gUsuario.Login, Sistema)
        End Function

        ''' <summary>The user's permissions over Zalrevik; Nothing when nobody is signed in.</summary>
        Public Function GetUserPermissionsOverZalrevik() As CLS_PERMISOS
            Return OverSystem("Zalrevik")
        End Function

        ''' <summary>The user's permissions over AuditaNET; Nothing when nobody is signed in.</summary>
        Public Function GetUserPermissionsOverAuditaNet() As CLS_PERMISOS
            Return OverSystem("AuditaNET")
        End Function

    End Class

End Namespace
