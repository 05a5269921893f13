' Drives the invoice screen's actions: loading invoices for a year, month, initials and status;
' generating, registering or showing a poliza by running the external Sinf.exe; rejecting an
' invoice; and changing its expense. The work methods Search, ShowPrepoliza, Contabilizar,
' ShowPoliza, Rechazar and CambiarGasto never touch controls themselves. Instead they fire step
' strings (LOAD, SHOWSPLASH, LOADGRIDCONTROL, RELOADGRID, ERROR, FINISHED) through Callback, and
' Gral_Callback has a case for each of these that changes the cursor, splash, grid or messages.
' ERROR and FINISHED hide the splash, restore the cursor and set bEnableEvents back to True, and
' every work method fires FINISHED in its Finally block.
Imports System.IO
Imports DevExpress.XtraEditors

Imports LORVAVEX.MINETRA.CoreFoundation.eBook


Imports LORVAVEX.MINETRA.Foundation.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC


Namespace OC
Partial Public Class InvoiceDocumentsForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


    ''' <summary>
    ''' Validar que al menos haya un registro seleccionado
    ''' </summary>
    Private Function ValidateRowSelected() As Boolean
        Try
            ' A missing selection object counts the same as zero checked rows. Both refusals are
            ' thrown only so the single Catch can show their text, so the result is True only for
            ' exactly one row: 0 rows gives the first message and 2 rows the second.
            If TempGridCheckBoxRowSelection Is Nothing OrElse TempGridCheckBoxRowSelection.SelectedCount <= 0 Then
                Throw New Exception("Debe seleccionar al menos un comprobante")
            ElseIf (TempGridCheckBoxRowSelection.SelectedCount > 1) Then
                Throw New Exception("Solamente se puede seleccionar un comprobante")
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' LOAD is fired first so the wait cursor is shown and bEnableEvents is False before the query
    ''' runs. The table is not bound here but handed over in the LOADGRIDCONTROL step. A failure
    ''' becomes an ERROR step with a LoadDataSource prefix, and FINISHED follows whether or not the
    ''' query succeeded.
    ''' </summary>
    Public Sub Search(Anio As Integer, Mes As String, Iniciales As String, Estatus As Integer)

        Try
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With
                               {
                               .StepCustom = "LOAD"
                               })

            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                   .StepCustom = "SHOWSPLASH",
                                   .MssgGral = "Por favor, espere un momento...",
                                   .MssgDet = "Obteniendo facturas"
                               })

            Dim Dt As DataTable = OCMultiempresaBAL.GetFacturasByUserAndProjects(Anio, Mes, Iniciales, Estatus)

            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                  .StepCustom = "LOADGRIDCONTROL",
                                  .TableValue = Dt
                               })

        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                .StepCustom = "ERROR",
                                .MssgError = String.Format("LoadDataSource: {0}", ex.Message)
                             })

        Finally
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "FINISHED"
                               })
        End Try

    End Sub

    ''' <summary>
    ''' Applies one step to the form. Step strings with no matching case pass through the Select
    ''' with no effect. An exception inside a handler is shown as a message and is not passed back
    ''' to the sender.
    ''' </summary>
    Public Sub Gral_Callback(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom

                Case "LOAD"
                    Me.Cursor = Cursors.WaitCursor
                    ' This stays False until an ERROR or FINISHED step sets it back to True.
                    bEnableEvents = False

                Case "SHOWSPLASH"
                    ' Caption and description are set on every SHOWSPLASH, so a second SHOWSPLASH
                    ' while the splash is already visible only replaces its texts.
                    If Not Splash.Visible Then Splash.Show()
                    Splash.SetCaption(e.Response.MssgGral)
                    Splash.SetDescription(e.Response.MssgDet)

                Case "ERROR"
                    If Splash.Visible Then Splash.Hide()
                    Cursor = Cursors.Default
                    bEnableEvents = True
                    MessageBox.Show(e.Response.MssgError, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case "FINISHED"
                    If Splash.Visible Then Splash.Hide()
                    Cursor = Cursors.Default
                    bEnableEvents = True
                    ' A message appears only when MssgGral is set, with MssgGral as the title and
                    ' MssgDet as the body. None of the FINISHED steps fired in this class set
                    ' MssgGral, so they show nothing.
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then MessageBox.Show(e.Response.MssgDet, e.Response.MssgGral, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Case "LOADGRIDCONTROL"
                    'Llenar las facturas principales
                    FacturasGridControl.DataSource = e.Response.TableValue
                    FacturasGridControl.RefreshDataSource()
                    'Se expanden todos los grupos
                    FacturasGridView.ExpandAllGroups()

                Case "RELOADGRID"
                    ' The search is rerun by clicking the search button, so the grid reloads
                    ' through the same path as a user search.
                    Me.SearchSimpleButton.PerformClick()

            End Select

        Catch ex As Exception
            MessageBox.Show(String.Format("Gral_Callback: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Starts Sinf.exe from the application folder in a hidden window and blocks until it ends.
    ''' Nothing is read back from the process itself; an exception here can only come from starting
    ''' it.
    ''' </summary>
    Private Sub ContabilizarFactura(User As String, Password As String, UUID As String, ProjectId As Integer, ProjectKey As String, SessionId As Integer, FolioPoliza As Integer, Contabilizar As Integer)
        Using oProceso As New Process
            oProceso.StartInfo.FileName = Path.Combine(Application.StartupPath, "Sinf.exe")
            ' The user and password are quoted, as either may hold a space.
            ' The order differs from the parameter list: Contabilizar is sent sixth and SessionId
            ' seventh.
            oProceso.StartInfo.Arguments = String.Format("{0} {1} CXP#10 {2} {3} {4} {5} {6} {7}", Classes.CLS_MenuOption.QuoteArgument(User), Classes.CLS_MenuOption.QuoteArgument(Password), UUID, ProjectId, ProjectKey, Contabilizar, SessionId, FolioPoliza)
            oProceso.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            oProceso.Start()
            ' Waiting means callers fire FINISHED only after Sinf.exe is done. In Contabilizar it
            ' also means the session folio is read only after that point.
            oProceso.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' Only statuses 1, 2 and 3 change the buttons; any other value leaves them as they were.
    ''' Status 2 enables the three accounting actions and status 3 enables only showing the poliza
    ''' and closing, so the two groups are never on together.
    ''' </summary>
    Public Sub EnableButtons(status As Integer)
        Select Case status
            Case 1 ' Poliza pendiente
                PrepolizaBarButtonItem.Enabled = False
                ContabilizarBarButtonItem.Enabled = False
                ContabilizacionManualBarButtonItem.Enabled = False
                ShowPolizaBarButtonItem.Enabled = False
                CloseOCBarButtonItem.Enabled = False
            Case 2 ' Poliza por contabilizar 
                PrepolizaBarButtonItem.Enabled = True
                ContabilizarBarButtonItem.Enabled = True
                ContabilizacionManualBarButtonItem.Enabled = True
                ShowPolizaBarButtonItem.Enabled = False
                CloseOCBarButtonItem.Enabled = False
            Case 3 ' Poliza registrada 
                PrepolizaBarButtonItem.Enabled = False
                ContabilizarBarButtonItem.Enabled = False
                ContabilizacionManualBarButtonItem.Enabled = False
                ShowPolizaBarButtonItem.Enabled = True
                CloseOCBarButtonItem.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' ShowPrepoliza and ShowPoliza make the identical Sinf.exe call and differ only in splash
    ''' text. What Sinf.exe does therefore depends on the arguments the caller passes, such as
    ''' Contabilizar.
    ''' </summary>
    Public Sub ShowPrepoliza(User As String, Password As String, UUID As String, ProjectId As Integer, ProjectKey As String, SessionId As Integer, FolioPoliza As Integer, Contabilizar As Integer)
        Try
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                   .StepCustom = "SHOWSPLASH",
                                   .MssgGral = "Por favor, espere un momento...",
                                   .MssgDet = "Generando prepoliza..."
                               })

            ContabilizarFactura(User, Password, UUID, ProjectId, ProjectKey, SessionId, FolioPoliza, Contabilizar)

            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                .StepCustom = "FINISHED"
                               })
        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "ERROR",
                               .MssgError = String.Format("PrepolizaBarButtonItem_ItemClick: {0}", ex.Message)
                            })
        Finally
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "FINISHED"
                               })
        End Try
    End Sub

    ''' <summary>
    ''' No LOAD or SHOWSPLASH is fired here, so only FINISHED (or ERROR then FINISHED) reaches
    ''' Gral_Callback. The connection string comes from the caller rather than being looked up from
    ''' a project key.
    ''' </summary>
    Public Sub Rechazar(UUID As String, motivoRechazo As String, ConnectionString As String)
        Try
            OCMultiempresaBAL.RechazarFactura(UUID, motivoRechazo, ConnectionString)
        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "ERROR",
                               .MssgError = String.Format("BtnRechazarFactura_ItemClick: {0}", ex.Message)
                               })
        Finally
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "FINISHED"
                               })
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as Rechazar: the change goes straight to the business layer with
    ''' the caller's connection string, and only ERROR and FINISHED are fired.
    ''' </summary>
    Public Sub CambiarGasto(UUID As String, NumeroOrdenCompra As String, NumeroPartida As String, CtaContable As String, NuevoGasto As String, ConnectionString As String)
        Try
            OCMultiempresaBAL.ChangeGasto(UUID, NumeroOrdenCompra, NumeroPartida, CtaContable, NuevoGasto, ConnectionString)
        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "ERROR",
                               .MssgError = String.Format("BtnRechazarFactura_ItemClick: {0}", ex.Message)
                               })
        Finally
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "FINISHED"
                               })
        End Try
    End Sub

    ''' <summary>
    ''' After Sinf.exe ends, the folio is read back from a session variable. If that gives a value,
    ''' the purchase-order line for OrdenCompra and Partida is saved as Registrada, with that folio
    ''' and automatic accounting, and an export file is written. RELOADGRID then reruns the search
    ''' so the grid shows the new status.
    ''' </summary>
    Public Sub Contabilizar(User As String, Password As String, UUID As String, ProjectId As Integer, ProjectKey As String, SessionId As Integer, FolioPoliza As Integer, Contabilizar As Integer, OrdenCompra As String, Partida As String)
        Try
            'Show loading splash control
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                .StepCustom = "SHOWSPLASH",
                                .MssgGral = "Por favor, espere un momento...",
                                .MssgDet = "Generando póliza..."
                               })
            ContabilizarFactura(User, Password, UUID, ProjectId, ProjectKey, SessionId, FolioPoliza, Contabilizar)

            'Agregado para que actualice Fol Poliza y Estatus a 3 ( Poliza Registrada )
            Dim Success As Boolean = False
            Dim FolioPolizaSinf As String = SessionBal.getVar("xGDC490010.FOLIO_POLIZA", Success)
            ' If the read fails or the folio is blank, nothing is saved and no file is written,
            ' but the grid is still reloaded.
            If Success AndAlso Not String.IsNullOrWhiteSpace(FolioPolizaSinf) Then
                ' The same project connection string is used to load and save the order line and
                ' for the export query below.
                Dim ConnectionString As String = OCMultiempresaBAL.GetProjectConnectionString(ProjectKey)
                Dim OrdenCompraBAL As New CLS_gControlOrdenCompra_BAL With {
                    .ConnectionString = ConnectionString
                }
                Dim OrdenCompraInfo As CLS_gControlOrdenCompra_Info = OrdenCompraBAL.GetEntityObjectOCByPart(OrdenCompra, Partida)
                OrdenCompraInfo.Estatus = CLS_gControlOrdenCompra_Info.EstatusFactura.Registrada
                ' CInt throws on a non-numeric folio. That exception reaches the outer Catch after
                ' the line is loaded but before it is saved, so ERROR is fired and nothing is
                ' stored.
                OrdenCompraInfo.CxpFolioPoliza = CInt(FolioPolizaSinf)
                OrdenCompraInfo.TipoContabilizado = CLS_gControlOrdenCompra_Info.TipoContabilizacion.Automatica
                OrdenCompraBAL.Save(OrdenCompraInfo)

                'Llenar datatable para el script
                Try
                    ' The local variable is named path, so the Path class is reached as IO.Path
                    ' here. For folio 1520 the file is Temp\Poliza-1520.txt under the application
                    ' folder. Export failures are only written to the console, so RELOADGRID and
                    ' FINISHED still follow.
                    Dim path As String = IO.Path.Combine(String.Format("{0}\Temp\", Application.StartupPath), String.Format("Poliza-{0}.txt", FolioPolizaSinf))
                    Dim DtPoliza As DataTable = OCMultiempresaBAL.PolizasToExport(FolioPolizaSinf, ConnectionString)
                    If Not DtPoliza Is Nothing AndAlso DtPoliza.Rows.Count > 0 Then
                        Dim Script As String = OCMultiempresaBAL.GenerateScript(DtPoliza)
                        PROCNASA.BusinessLayer.CLS_FileAccess.WriteTextFile(path, Script)
                    End If
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End If

            'Update aQuery
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                .StepCustom = "RELOADGRID"
                               })
            'Finished
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                .StepCustom = "FINISHED"
                               })
        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "ERROR",
                               .MssgError = String.Format("ContabilizarBarButtonItem_ItemClick: {0}", ex.Message)
                            })
        Finally
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "FINISHED"
                               })
        End Try
    End Sub

    Public Sub ShowPoliza(User As String, Password As String, UUID As String, ProjectId As Integer, ProjectKey As String, SessionId As Integer, FolioPoliza As Integer, Contabilizar As Integer)
        Try
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                .StepCustom = "SHOWSPLASH",
                                .MssgGral = "Por favor, espere un momento...",
                                .MssgDet = "Cargando póliza..."
                                })

            ContabilizarFactura(User, Password, UUID, ProjectId, ProjectKey, SessionId, FolioPoliza, Contabilizar)

            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                           .StepCustom = "FINISHED"
                           })
        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                           .StepCustom = "ERROR",
                           .MssgError = String.Format("ShowPolizaBarButtonItem_ItemClick: {0}", ex.Message)
                        })
        Finally
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                               .StepCustom = "FINISHED"
                               })
        End Try
    End Sub

    ''' <summary>
    ''' Loads the expense list and passes it to ayudaF4x_ with column names in pairs, returning the
    ''' row it gives back. No return type is declared, so callers receive an Object. On an exception
    ''' a message is shown and Nothing is returned.
    ''' </summary>
    Private Function AyudaGastos()
        Dim Dt As DataTable
        Dim Dr As DataRow
        Dim OrdenCompraBAL As New CLS_gControlOrdenCompra_BAL
        Try
            Dt = OrdenCompraBAL.AyudaGastos()
            Dr = PROCNASA.Funciones.ayudaF4x_(Dt, "", "Ayuda Gastos",
                                              "Descripcion",
                                              "Descripcion",
                                              "CuentaContable",
                                              "CuentaContable",
                                              "CtaContableRetIVA",
                                              "CtaContableRetIVA",
                                              "CtaContableRetISR",
                                              "CtaContableRetISR"
                        )
            Return Dr
        Catch ex As Exception
            MessageBox.Show("AyudaGastos: " & ex.Message)
        End Try
    End Function

End Class
End Namespace
