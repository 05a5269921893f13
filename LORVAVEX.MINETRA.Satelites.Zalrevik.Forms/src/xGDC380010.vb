Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Oracle.ManagedDataAccess.Client

''' <summary>
''' Runs the stored-procedure import over the connections chosen in xGDC390010 (List_dbConf): with
''' Test = 1 it only connects; otherwise it runs each connection's procedure (Paquete.Procedimiento)
''' on its Oracle server. Every step is written to the log.
''' </summary>
Public Class xGDC380010

    Public m_MultiEmpresa As Integer = 0
    Public List_dbConf As List(Of CLS_Conf_Import_SPInfo)
    ''' <summary>
    ''' Only the value 1 makes the run connect without executing anything.
    ''' </summary>
    Public Test As Integer = 0

    Private Sub xGDC380010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Name
        If Test = 1 Then Text = Text & " (Prueba)"
    End Sub

    Private Sub xGDC380010_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Running in Shown makes the window and its log visible before the first connection opens.
        Run()
    End Sub

    ''' <summary>
    ''' Run works synchronously on the UI thread, so DoEvents lets the memo repaint after each line.
    ''' DoEvents also processes clicks, which is why Run disables its own button while it works.
    ''' </summary>
    Private Sub Log(ByVal Message As String)
        LogMemoEdit.Text &= String.Format("{0:HH:mm:ss} {1}{2}", Now, Message, Environment.NewLine)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The fields are inserted as they are into an Oracle connect descriptor, with a 60-second
    ''' connection timeout.
    ''' </summary>
    Private Shared Function ConnectionString(ByVal Info As CLS_Conf_Import_SPInfo) As String
        Return String.Format("Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL={0})(HOST={1})(PORT={2}))(CONNECT_DATA=(SERVICE_NAME={3})));User Id={4};Password={5};Connection Timeout=60;",
                             Info.Protocolo, Info.Servidor, Info.Puerto, Info.Service_Name, Info.USR, Info.Password)
    End Function

    Private Sub Run()
        ' With no connections, the run only logs one line.
        If List_dbConf Is Nothing OrElse List_dbConf.Count = 0 Then
            Log("No se recibieron conexiones.")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        RunBarButtonItem.Enabled = False
        Try
            For Each Info As CLS_Conf_Import_SPInfo In List_dbConf
                Log(String.Format("Conexión {0} / {1} ({2})", Info.Servidor, Info.Service_Name, Info.Origen))
                ' Each connection has its own Try. A failure is logged, and the loop goes on with
                ' the next connection.
                Try
                    Using Connection As New OracleConnection(ConnectionString(Info))
                        Connection.Open()
                        Log("  Conexión correcta.")
                        ' Continue For leaves the Using block, so the connection is disposed
                        ' before the next one.
                        If Test = 1 Then Continue For
                        If String.IsNullOrWhiteSpace(Info.Procedimiento) Then
                            Log("  La conexión no tiene procedimiento configurado.")
                            Continue For
                        End If
                        ' Package PKG with procedure CARGA gives "PKG.CARGA". A blank package
                        ' gives "CARGA".
                        Dim ProcedureName As String = If(String.IsNullOrWhiteSpace(Info.Paquete), Info.Procedimiento.Trim(), Info.Paquete.Trim() & "." & Info.Procedimiento.Trim())
                        Using Command As New OracleCommand(ProcedureName, Connection)
                            ' No parameters are added, so the procedure is called without
                            ' arguments.
                            Command.CommandType = CommandType.StoredProcedure
                            Dim Rows As Integer = Command.ExecuteNonQuery()
                            ' The row count is logged as the provider returns it.
                            Log(String.Format("  {0} ejecutado: {1} registro(s).", Command.CommandText, Rows))
                        End Using
                    End Using
                Catch ex As Exception
                    Log(String.Format("  Error: {0}", ex.Message))
                End Try
            Next
            ' Logged even when some connections failed. Only the log lines above tell which
            ' failed.
            Log("Proceso terminado.")
        Finally
            ' The button is re-enabled whatever happened in the loop.
            RunBarButtonItem.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RunBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RunBarButtonItem.ItemClick
        ' A re-run starts with an empty log.
        LogMemoEdit.Text = String.Empty
        Run()
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
