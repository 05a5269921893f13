' Holds the session id, connection string and cancelled-visibility settings for the import form,
' and handles its activation and closing. On first activation it builds a checkbox row selector
' for the import grid view. bStart makes this run once, and bEnableEvents blocks re-entrant
' handlers while it runs. On closing it clears the base form's program message and restores the
' default cursor.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik

Partial Public Class CfdiImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Private WithEvents ImportGrid1View As DevExpress.XtraGrid.Views.Grid.GridView

    Public Property SessionId As Integer
        Get
            Return M_SessionId
        End Get
        Set(value As Integer)
            M_SessionId = value
        End Set
    End Property

    Public Property stringConexionSINF As String
        Get
            Return M_stringConexionSINF
        End Get
        Set(value As String)
            M_stringConexionSINF = value
        End Set
    End Property

    Public Property IsCancelledVisible As Boolean
        Get
            Return m_IsCancelledVisible
        End Get
        Set(value As Boolean)
            m_IsCancelledVisible = value
        End Set
    End Property

    Private Sub ctrL_GeneralAgrupacion1_FocuserRowChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub xGDC100011_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' bStart is cleared before setup, so later activations skip it even if building the
        ' selector throws.
        If bStart = True Then
            bStart = False
            If bEnableEvents = True Then
                bEnableEvents = False
                Try
                    TempGridCheckMarksSelection = New LORVAVEX.MINETRA.WinForms.Common.GridCheckBoxRowSelector(Me.ImportGrid1View)
                Catch objException As Exception
                    ' Errors are shown instead of rethrown, so the form stays usable, and Finally
                    ' still re-enables events.
                    MessageBox.Show(objException.Message)
                Finally
                    bStart = False
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    Private Sub xGDC100013_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bEnableEvents Then
            bEnableEvents = False
            Try
            Finally
                MyBase.SetProgramMessage("")
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub
End Class
