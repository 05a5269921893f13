Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

''' <summary>
''' Runs import configuration ID_Select (ImportVirtualBookConfigForm's Importar): copies the origin book's rows into the
''' destination book on a worker thread while a progress bar and the elapsed time show, then reports the result and closes.
''' </summary>
Public Class frmProgressBar
    Inherits System.Windows.Forms.Form

    Public Property ID_Select As Integer

    ''' <summary>
    ''' Marquee style only animates and shows no percentage, because the worker reports no progress.
    ''' </summary>
    Private ReadOnly ProgressBar1 As New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Dock = DockStyle.Top, .Height = 24}
    Private ReadOnly lblStatus As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    ''' <summary>
    ''' A WinForms timer raises Tick on the UI thread, so Timer1_Tick may write lblStatus directly.
    ''' It fires every 1000 ms.
    ''' </summary>
    Private WithEvents Timer1 As New Timer With {.Interval = 1000}
    Private WithEvents Worker As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Set when the form is shown. Each tick displays Now minus this value.
    ''' </summary>
    Private Started As Date

    Public Sub New()
        Text = "Importando book virtual"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ' Without a control box the user cannot close the dialog. It closes itself once the worker
        ' completes.
        ControlBox = False
        ClientSize = New Size(420, 80)
        ' The Fill label is added before the Top bar, so docking gives the bar its strip first and
        ' the label fills what remains. Adding them in the other order lets the label cover the
        ' bar.
        Controls.Add(lblStatus)
        Controls.Add(ProgressBar1)
    End Sub

    Private Sub frmProgressBar_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Started = Now
        lblStatus.Text = "Importando información..."
        Timer1.Start()
        ' ID_Select must be set before the form is shown. It is passed as the worker argument, and
        ' DoWork reads it from e.Argument.
        Worker.RunWorkerAsync(ID_Select)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The hh\:mm\:ss format on the TimeSpan turns 75 elapsed seconds into 00:01:15.
        lblStatus.Text = String.Format("Importando información... {0:hh\:mm\:ss}", Now - Started)
    End Sub

    Private Sub Worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        ' This runs on the worker thread, so it must not touch controls. Any exception thrown
        ' here, including the missing-configuration one, reaches RunWorkerCompleted as e.Error.
        Dim bal As New CLS_gConf_ImportVirtualBAL
        Dim conf As CLS_gConf_ImportVirtualInfo = bal.GetEntityObject(CInt(e.Argument))
        If conf Is Nothing Then Throw New Exception("No existe la configuración seleccionada.")
        ' The arguments are the origin book id, the configuration id and the destination book id.
        ' RunWorkerCompleted reports a False result as an origin book without a configured
        ' connection.
        e.Result = bal.InsertUpdategMaestra(CInt(conf.Book_ID_Origin), CInt(e.Argument), CInt(conf.Book_ID_Destino))
    End Sub

    Private Sub Worker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        Timer1.Stop()
        ' e.Error is checked first because reading e.Result throws when the worker failed.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, "Importar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf CBool(e.Result) Then
            MessageBox.Show("Importación terminada.", "Importar", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("El book de origen no tiene conexión configurada.", "Importar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' The form closes after every outcome.
        Close()
    End Sub

End Class
