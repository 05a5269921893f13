Imports System.Data.SqlClient

' A command that runs on one connection and transaction (Core's DALs, 006's InvoiceImportForm2 / xGDC220010 and CoreFoundation's default books take it).
Namespace DataAccess

    ''' <summary>
    ''' One open connection with one transaction: the statements given to it run inside that transaction
    ''' until CommitTransaction or RollBackTransaction; Dispose closes the connection.
    ''' </summary>
    Public Class CLS_SqlCommandWithTransaction
        Implements IDisposable

        Public ReadOnly Property Connection As SqlConnection
        Public ReadOnly Property Transaction As SqlTransaction

        Public Sub New(ByVal ConnectionString As String)
            Connection = New SqlConnection(ConnectionString)
            Connection.Open()
            Transaction = Connection.BeginTransaction()
        End Sub

        ''' <summary>A command on this connection and transaction, with its parameters.</summary>
        Public Function CreateCommand(ByVal Sql As String, Optional ByVal ParamNames As String() = Nothing, Optional ByVal ParamValues As Object() = Nothing) As SqlCommand
            Dim cmd As New SqlCommand(Sql, Connection, Transaction)
            If ParamNames IsNot Nothing Then
                For i As Integer = 0 To ParamNames.Length - 1
                    cmd.Parameters.AddWithValue(ParamNames(i), If(ParamValues(i), DBNull.Value))
                Next
            End If
            Return cmd
        End Function

        Public Function ExecuteNonQuery(ByVal Sql As String, Optional ByVal ParamNames As String() = Nothing, Optional ByVal ParamValues As Object() = Nothing) As Integer
            Using cmd = CreateCommand(Sql, ParamNames, ParamValues)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar(ByVal Sql As String, Optional ByVal ParamNames As String() = Nothing, Optional ByVal ParamValues As Object() = Nothing) As Object
            Using cmd = CreateCommand(Sql, ParamNames, ParamValues)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteDatatable(ByVal Sql As String, Optional ByVal ParamNames As String() = Nothing, Optional ByVal ParamValues As Object() = Nothing) As DataTable
            Using cmd = CreateCommand(Sql, ParamNames, ParamValues)
                Dim dt As New DataTable
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Function

        Public Sub CommitTransaction()
            If Transaction.Connection IsNot Nothing Then Transaction.Commit()
        End Sub

        Public Sub RollBackTransaction()
            If Transaction.Connection IsNot Nothing Then Transaction.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Transaction.Dispose()
            Connection.Dispose()
        End Sub

    End Class

    ' 002's CLS_OCMultiempresa_DAL runs its batches on a connection it keeps open, because they share #temp tables.
    Partial Public Class SqlHelper

        Public Shared Function ExecuteDatatable(ByVal sql As String, ByVal connection As SqlConnection) As DataTable
            Using cmd As New SqlCommand(sql, connection)
                Dim dt As New DataTable
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Function

    End Class

End Namespace
