Imports System.Data.SqlClient

Namespace BusinessLayer

    ''' <summary>The project's accounting database (Espirit) that the vouchers are exported to.</summary>
    Public Class CLS_ExportarEspirit_BAL
        ''' <summary>True when the database of the connection string can be opened.</summary>
        Public Function VerificaConexionEspirit(ByVal StringConexionEspirit As String) As Boolean
            Try
                Using cn As New SqlConnection(StringConexionEspirit)
                    cn.Open()
                    Return True
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>True when the database has no tables yet.</summary>
        Public Function CompruebaBaseVaciaEspirit(ByVal StringConexionEspirit As String) As Boolean
            Using cn As New SqlConnection(StringConexionEspirit)
                cn.Open()
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE'", cn)
                    Return CInt(cmd.ExecuteScalar()) = 0
                End Using
            End Using
        End Function
    End Class

End Namespace
