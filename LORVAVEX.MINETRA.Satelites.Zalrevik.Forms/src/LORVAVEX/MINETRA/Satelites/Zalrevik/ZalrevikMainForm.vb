' Each menu bar button maps to a fixed option code and hands it to ExecuteOption, which wraps the
' code in a CLS_MenuOption, attaches this form as its parent and runs it. ExecuteOption uses the
' bEnableEvents flag as a busy guard: while one option is running, clicks that reach it are
' ignored. Its Finally block clears the program message, re-enables the flag and restores the
' cursor even when the option throws. A few handlers open a dialog directly instead of going
' through an option code, and they skip that guard and its error reporting.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
Public Class ZalrevikMainForm

    Private Sub CHKBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CHKBarButtonItem.ItemClick
        ExecuteOption("GAA")
    End Sub

    Private Sub GeneralImportBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles GeneralImportBarButtonItem.ItemClick
        ExecuteOption("GAB")
    End Sub

    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        ExecuteOption("GAC")
    End Sub

    ''' <summary>
    ''' Opens the xGDC130010 dialog modally without ExecuteOption, so it does not check or set
    ''' bEnableEvents and has no message box for errors. The Using block disposes the form once the
    ''' dialog closes.
    ''' </summary>
    Private Sub AdjunrarRPTBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AdjunrarRPTBarButtonItem.ItemClick
        Using oFrm As New xGDC130010

            oFrm.ShowDialog()

        End Using
    End Sub

    Private Sub gMaestraBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles gMaestraBarButtonItem.ItemClick
        ExecuteOption("GAS")
    End Sub

    Private Sub ConfiguracionGeneralBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfiguracionGeneralBarButtonItem.ItemClick
        ExecuteOption("GAI")
    End Sub

    Private Sub BitacoraBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BitacoraBarButtonItem.ItemClick
        ExecuteOption("GAJ")
    End Sub

    Private Sub nComprobantesBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles nComprobantesBarButtonItem.ItemClick
        ExecuteOption("GAD")
    End Sub

    Private Sub CatalogoAgrucacionBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CatalogoAgrucacionBarButtonItem.ItemClick
        ExecuteOption("GAE")
    End Sub

    Private Sub ResumenBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ResumenBarButtonItem.ItemClick
        ExecuteOption("GAK")
    End Sub

    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Using oFrm As New CfdiImportForm
            oFrm.ShowDialog()
        End Using

    End Sub
    Private Sub ClientesBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ClientesBarButtonItem.ItemClick
        ExecuteOption("GAL")
    End Sub

    Private Sub eSupplierBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles eSupplierBarButtonItem.ItemClick
        ExecuteOption("GAM")
    End Sub

    Private Sub ProductBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ProductBarButtonItem.ItemClick
        ExecuteOption("GAN")
    End Sub

    Private Sub ProductSupplierBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ProductSupplierBarButtonItem.ItemClick
        ExecuteOption("GAO")
    End Sub

    Private Sub TrabajadorBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles TrabajadorBarButtonItem.ItemClick
        ExecuteOption("GAP")
    End Sub

    Private Sub ProductosTrabajadorBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ProductosTrabajadorBarButtonItem.ItemClick
        ExecuteOption("GAQ")
    End Sub

    ''' <summary>
    ''' ExecuteOption already catches and shows errors raised by the option, so this Catch only
    ''' receives exceptions thrown outside that inner Try. The cursor is set to wait here as well,
    ''' and this Finally resets it to Default after ExecuteOption has already done so.
    ''' </summary>
    Private Sub FillBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FillBarButtonItem.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ExecuteOption("GAR")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub GroupComprobantesBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles GroupComprobantesBarButtonItem.ItemClick
        ExecuteOption("GAT")
    End Sub

    Private Sub NoAccountingBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles NoAccountingBarButtonItem.ItemClick
        ExecuteOption("GAU")
    End Sub

    ''' <summary>
    ''' The code passed here has a different form from the three-letter codes, but it is handed to
    ''' CLS_MenuOption in exactly the same way.
    ''' </summary>
    Private Sub RestriccionesBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RestriccionesBarButtonItem.ItemClick
        ExecuteOption("xANC220010")
    End Sub
    ''' <summary>
    ''' Runs one menu option identified by OptionName. Flow: the busy check, then the wait cursor,
    ''' then building and running CLS_MenuOption, then cleanup that always runs. Errors are shown to
    ''' the user and not rethrown, so callers never see an exception from the option itself.
    ''' </summary>
    Private Sub ExecuteOption(ByVal OptionName As String)
        ' When another option is still running, bEnableEvents is False and the request is dropped
        ' with no message. For example, a second click during a long "GAR" fill does nothing.
        If bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' A new CLS_MenuOption is built for each request from the code alone, so nothing
                ' carries over from an earlier run.
                Dim oOption As New CLS_MenuOption(OptionName)
                'Se guarda la referencia a la forma que lo contiene
                oOption.ParentForm = Me
                oOption.PerformOption()
            Catch ex As Exception
                ' Shows the stack trace along with the message, separated by a newline, so the
                ' user sees where the option failed.
                MessageBox.Show(String.Format("{0}{1}{2}", ex.Message, vbNewLine, ex.StackTrace))
            Finally
                ' Clears any status text the option set while it ran, so a stale message does not
                ' remain after it finishes or fails.
                SetProgramMessage("")
                ' Restoring the flag in Finally matters: if it were only reset on success, one
                ' failed option would leave every menu button unresponsive.
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub ImpoertTXTBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImpoertTXTBarButtonItem.ItemClick
        ExecuteOption("GAV")
    End Sub

    Private Sub BarButtonItem2_ItemClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        ExecuteOption("GAZ")
    End Sub

    Private Sub BarButtonItem4_ItemClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        ExecuteOption("GAG")
    End Sub

    Private Sub BarButtonItem11_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem11.ItemClick
        ' The help entry goes through the same option path, using the code "HELP".
        ExecuteOption("HELP")
    End Sub

    Private Sub LlenarBookEquivalenciasBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles LlenarBookEquivalenciasBarButtonItem.ItemClick
        ExecuteOption("GKC")
    End Sub
End Class
End Namespace
