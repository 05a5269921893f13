Imports System.Data.SqlClient
Imports LORVAVEX.PROCNASA.DataAccess

Namespace Classes

    ''' <summary>
    ''' The permissions of a user over one system: permission n is granted when table PERMISOS of the
    ''' passwords database has a row (LOGIN, SISTEMA, NUMERO = n, PERMITIDO = 1). Callers spell it
    ''' CLS_PERMISOS and CLS_Permisos (one class).
    ''' </summary>
    Public Class CLS_PERMISOS

        Private ReadOnly _granted As New HashSet(Of Integer)

        Public Sub New()
        End Sub

        Public Sub New(granted As IEnumerable(Of Integer))
            For Each n As Integer In granted
                _granted.Add(n)
            Next
        End Sub

        ''' <summary>Whether permission n is granted; numbers never granted give False.</summary>
        Default Public ReadOnly Property Item(n As Integer) As Boolean
            Get
                Return _granted.Contains(n)
            End Get
        End Property

        ''' <summary>Reads the permissions of a login over a system (e.g. GLOBAL.CONFIG.CLAVE_SISTEMA) from CONN_STRING_PASS.</summary>
        Public Shared Function GetPermisos_(login As String, sistema As String) As CLS_PERMISOS
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                "SELECT NUMERO FROM PERMISOS WHERE LOGIN = @LOGIN AND SISTEMA = @SISTEMA AND PERMITIDO = 1",
                [GLOBAL].CONFIG.CONN_STRING_PASS,
                New SqlParameter("@LOGIN", SqlDbType.NVarChar, 50) With {.Value = If(login, String.Empty)},
                New SqlParameter("@SISTEMA", SqlDbType.NVarChar, 50) With {.Value = If(sistema, String.Empty)})
            Return New CLS_PERMISOS(From r As DataRow In dt.Rows Select Convert.ToInt32(r("NUMERO")))
        End Function

    End Class

End Namespace
