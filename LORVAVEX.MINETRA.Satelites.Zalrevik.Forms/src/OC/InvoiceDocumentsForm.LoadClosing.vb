' Sets up and tears down the invoice documents form. On load it creates the business-layer object,
' initializes the form, adds a checkbox row selector to the invoices grid, and creates a loading
' splash. It also opens a session and wires a background callback to Gral_Callback, then restores
' the grid's saved layout. On closing it saves that layout and closes the session. Both handlers
' build the layout name from Me.Name, so what closing saves is what the next load restores.
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC

Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Common

Namespace OC
Partial Public Class InvoiceDocumentsForm
    Inherits MINETRA.WinForms.eBookGeneralRibbonForm

    Private Sub xGDC480010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The steps run in order, and the first exception skips all later ones. For example, if
        ' InitialForm throws, there is no selector, splash, session or callback, and the layout is
        ' not restored. The form still opens after the warning.
        Try

            FormNameBarStaticItem.Caption = Me.Name
            OCMultiempresaBAL = New Core.BusinessLayer.OC.CLS_OCMultiempresa_BAL
            InitialForm()

            TempGridCheckBoxRowSelection = New MINETRA.WinForms.Common.GridCheckBoxRowSelector(FacturasGridView)

            '' ••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••
            '' Habilitamos la barra de progreso
            '' ••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••
            Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me)

            '' ••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••
            '' Creamos la session que se usara
            '' ••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••
            SessionBal = New CoreFoundation.eBook.CLS_SESS_VARS
            SessionBal.putVar("xGDC490010.FOLIO_POLIZA", "")

            '' ••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••
            '' CallBack
            '' ••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••••
            Callback = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack()
            ' Every GralCallBack event raised by this callback object is handled by Gral_Callback.
            AddHandler Callback.GralCallBack, AddressOf Gral_Callback

            '' Restore Layout
            Dim layoutName As String = MINETRA.WinForms.Common.Classes.CLS_xtraGridControl.GetLayoutName(Me.Name)
            ' Uses the same name derivation as the closing handler.
            Dim gridClass As New MINETRA.WinForms.Common.Classes.CLS_xtraGridControl
            gridClass.RestoreDevexpressLayout(layoutName, FacturasGridView)

        Catch ex As Exception
            ' The message prefix identifies the load handler as the source of the error.
            MessageBox.Show(String.Format("xGDC480010_Load:{0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    Private Sub xGDC490010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ''  Save Devexpress Layout
            Dim layoutName As String = MINETRA.WinForms.Common.Classes.CLS_xtraGridControl.GetLayoutName(Me.Name)
            ' The layout is saved before Finally closes the session.
            Dim gridClass As New MINETRA.WinForms.Common.Classes.CLS_xtraGridControl
            gridClass.SaveDevexpressLayout(layoutName, FacturasGridView)

        Catch ex As Exception
            ' Errors are only shown here. e.Cancel is never set, so the form still closes. The
            ' session is closed in Finally even if saving the layout throws.
            MessageBox.Show(String.Format("xGDC490010_Activated: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            '' Cerramos la Session
            If SessionBal IsNot Nothing Then SessionBal.closeSession()
        End Try

    End Sub

End Class
End Namespace
