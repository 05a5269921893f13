'------------------------------------------------------------------------------
' The other half of My.Application (the Startup handler is in My/MyApplication.vb): what the
' project designer writes for a Windows Forms application whose main form is ZalrevikMainForm.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.LORVAVEX.MINETRA.Satelites.Zalrevik.ZalrevikMainForm
        End Sub
    End Class
End Namespace
