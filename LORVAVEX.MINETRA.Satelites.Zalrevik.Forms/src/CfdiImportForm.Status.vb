' Runs the toolbar actions of a CFDI import form over the rows checked in
' TempGridCheckMarksSelection, each row being a CLS_gMaestraInfo record whose stored XML is
' reloaded by ID before use. The actions cancel documents at the certification provider, validate
' them through the Facturak service, check their status against the SAT, unmark generated pólizas,
' build groups and hand one document back to a calling session; results are saved through
' CLS_gMaestraBAL. Most handlers share the bEnableEvents flag as a guard: they exit when it is
' False, clear it while working and set it True again in Finally. ZalrevikPermissions, filled by
' LoadUserPermissions, both enables buttons and gates the provider call during cancellation, so it
' must be loaded before those handlers run. Helpers also restore per-user grid layouts by origin
' and look up a project's connection data.
Imports System.IO
Imports DevExpress.XtraLayout
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports System.Data.SqlClient
Imports DevExpress.Data
Imports System.Xml
Imports LORVAVEX.PROCNASA.DataAccess
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Partial Public Class CfdiImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Methods"

    ''' <summary>
    ''' Cancels the checked documents one by one and saves each cancellation that the provider
    ''' acknowledged, then refreshes the grid.
    ''' </summary>
    Private Sub CancelarBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelarBarButtonItem.ItemClick
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            ' Nothing happens when no row is checked or when every row is checked, so the
            ' select-all state cannot cancel the whole list at once.
            If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 AndAlso Not TempGridCheckMarksSelection.IsSelectedAll Then

                Dim bal = New CLS_gMaestraBAL
                Dim msg =
                    MessageBox.Show("Confirma que desea cancelar los documentos seleccionados?", "Informacion",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                If msg = DialogResult.Yes Then

                    Dim fp As New CLS_PAC_BAL
                    ' Credentials are fetched once before the loop, and every row in this run uses
                    ' them.
                    Dim pacCredentials = CLS_PAC_BAL.GetPacCredentials(2) 'Comercio Digital

                    For l As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim gMaestra = TryCast(TempGridCheckMarksSelection.GetSelectedRow(l), CLS_gMaestraInfo)
                        If gMaestra IsNot Nothing Then
                            Dim info = gMaestra.Informacion
                            ' The company RFC is read again for each row and compared in upper
                            ' case, so an emitter RFC that differs only in letter case still
                            ' matches.
                            Dim rfcCompania = (New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL).GetCompaniaInfo.Rfc.ToUpper

                            If rfcCompania <> gMaestra.RFCEmisor.ToUpper Then
                                MessageBox.Show(String.Format("No se puede cancelar facturas que no han sido emitidas con el RFC: {0}", rfcCompania), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Exit Sub leaves the whole handler, not just this row: rows
                                ' already cancelled stay saved, the later rows are skipped, the
                                ' grid refresh below does not run, and Finally still restores the
                                ' flag and cursor.
                                Exit Sub
                            End If

                            ' Permission index 5 allows the call to the certification provider.
                            ' Without it, or without an acknowledgement, the row is left as it is.
                            If ZalrevikPermissions(5) = True Then
                                Dim ca As New CFDLib.Bussines.FacturaHandler
                                Dim param = New String() {gMaestra.uuid}

                                Dim CancelacionAcuse As String = ""

                                ' Cancelacion por Comercio Digital
                                gMaestra.XML = bal.GetXML(gMaestra.ID)

                                CancelacionAcuse = ca.ComercioDigitalCancelaCFDI(pacCredentials.Username, pacCredentials.Password, gMaestra.XML)

                                ' The acknowledgement is the only record of the provider's answer.
                                gMaestra.AcuseCancelado = CancelacionAcuse
                                gMaestra.Cancelado = Not (String.IsNullOrEmpty(CancelacionAcuse))

                            End If
                            ' A row moves on to the save step only when the permission is granted
                            ' and a non-empty acknowledgement was returned; otherwise it is
                            ' neither saved nor logged.
                            If Not ZalrevikPermissions(5) OrElse String.IsNullOrEmpty(gMaestra.AcuseCancelado) Then Continue For

                            ' A cancelled document is stored as not valid, with Informacion set to
                            ' "Cancelado".
                            gMaestra.IsValid = False
                            gMaestra.Cancelado = True
                            gMaestra.Informacion = "Cancelado"

                            bal.Save(gMaestra, Nothing, Nothing)

                            ' The log entry's file name is Serie followed by Folio, so Serie "A"
                            ' and Folio "15" give "A15.xml".
                            CLS_BitacoraBAL.PushBitacora("Canceladas",
                                                         String.Format("{0}{1}.xml", gMaestra.Serie, gMaestra.Folio),
                                                         "", ETipoBitacora.Informacion, "Cancelada OK", gMaestra.Origen,
                                                         "")

                        End If
                    Next

                    ' The flag is raised only for the refresh call and lowered right after it;
                    ' Finally raises it again once the handler ends.
                    bEnableEvents = True
                    SearchSimpleButton_Click(Me, New EventArgs())
                    bEnableEvents = False

                End If
            End If
        Catch ex As Exception
            ' Any exception stops the loop and shows its message with the stack trace; rows saved
            ' before the failure keep their new state.
            MessageBox.Show(String.Format("{0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace), "Informacion",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Sends each checked document that is not yet valid to the validation service, stores the
    ''' answer on the row and saves it, updating a wait form as it goes.
    ''' </summary>
    Private Sub ValidateBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ValidateBarButtonItem.ItemClick
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim compania As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo
                ' A missing company, or one with Id 0, raises an exception that the Catch below
                ' shows; no row is processed in that case.
                If compania Is Nothing OrElse compania.Id = 0 Then
                    Throw New Exception("No tiene una empresa configurada.")
                End If

                Dim serviceProxy = New CLS_FacturakServiceProxy()
                ' ActiveService is set from FacturakServiceActive() before the proxy is used
                ' inside the loop.
                serviceProxy.ActiveService = serviceProxy.FacturakServiceActive()
                Dim gMaestraBAL = New CLS_gMaestraBAL

                SplashScreenManager1.ShowWaitForm()
                Dim Contador = 0
                ' Total holds the last index, and the description shows Total + 1. With 3 checked
                ' rows, Total is 2 and the first caption reads "Validando 0 de 3".
                Dim Total = TempGridCheckMarksSelection.SelectedCount - 1

                ' Raises the click of ShowInfoBarButtonItem once before any row is processed.
                ShowInfoBarButtonItem.PerformClick()

                For j As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Dim gMaestra = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), CLS_gMaestraInfo)

                    SplashScreenManager1.SetWaitFormCaption(String.Format("Obteniendo respuesta del servidor..."))
                    ' The caption is set before a row is handled, so Contador shows how many rows
                    ' are already done, not the number of the current row.
                    SplashScreenManager1.SetWaitFormDescription(String.Format("Validando {0} de {1}", Contador, Total + 1))

                    If gMaestra IsNot Nothing Then
                        Dim bal = New CLS_gMaestraBAL
                        gMaestra.XML = bal.GetXML(gMaestra.ID)

                        ' Rows already marked valid skip the service call and are not saved again,
                        ' but they still count toward progress.
                        If gMaestra.IsValid Then
                            Application.DoEvents()
                            Contador += 1
                            Continue For

                        Else
                            ' The service takes a one-row table holding the XML text and a file
                            ' name built as Serie plus Folio plus ".xml".
                            Dim newDataTable = New DataTable("dtCFDIn")
                            newDataTable.Columns.AddRange({New DataColumn("CFDXMLstring"), New DataColumn("FileName")})
                            Dim nr = newDataTable.NewRow
                            nr("CFDXMLstring") = gMaestra.XML
                            nr("FileName") = String.Format("{0}{1}.xml", gMaestra.Serie, gMaestra.Folio)
                            newDataTable.Rows.Add(nr)
                            ' The service answers the same rows with IsValid and ResultMessage added.
                            Dim Direction = If(gMaestra.Origen = "Proveedores", CLS_ComprobanteInfo.eCFDDirection.FacturasRecibidas, If(gMaestra.Origen.StartsWith("Recibos"), CLS_ComprobanteInfo.eCFDDirection.RecibosEmitidos, CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas))
                            newDataTable = serviceProxy.ValidateSATRequirementsWebService(Direction, "", Core.FacturakService.eImportStatusCFD.Todos, newDataTable)
                            ' Only the first returned row is read, which matches the single row
                            ' sent.
                            gMaestra.Informacion = newDataTable.Rows(0)("ResultMessage").ToString.Trim
                            gMaestra.IsValid = CBool(newDataTable.Rows(0)("IsValid"))

                            ' Sign rules before saving: Total, Subtotal and Iva are forced
                            ' non-negative. For example, Total -116 becomes 116, Subtotal -100
                            ' becomes 100, and Iva -16 becomes 16.
                            gMaestra.Total = If(gMaestra.Total < 0, gMaestra.Total * -1, gMaestra.Total)
                            gMaestra.Subtotal = If(gMaestra.Subtotal < 0, gMaestra.Subtotal * -1, gMaestra.Subtotal)
                            gMaestra.Iva = If(gMaestra.Iva < 0, gMaestra.Iva * -1, gMaestra.Iva)

                            ' Saves go through the one gMaestraBAL created before the loop, while
                            ' the XML was read through a new CLS_gMaestraBAL made for each row.
                            gMaestraBAL.Save(gMaestra, Nothing, Nothing)
                            Application.DoEvents()
                            Contador += 1
                            Continue For


                        End If

                    End If
                Next

                ' The selection is cleared only when the loop finishes; after an exception the
                ' checked rows stay selected.
                TempGridCheckMarksSelection.ClearSelection()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "Informacion",
                                 MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the póliza-generated mark on the checked rows: each in-memory row is flagged False
    ''' and its ID is collected as text, then all IDs go to storage in one call.
    ''' </summary>
    Private Sub DesmarcarPolizaBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DesmarcarPolizaBarButtonItem.ItemClick
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Try
            Cursor = Cursors.WaitCursor
            If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim newList As New List(Of String)
                For j As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Dim gMaestra = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), CLS_gMaestraInfo)
                    If gMaestra IsNot Nothing Then
                        gMaestra.PolizaGenerada = False
                        newList.Add(CStr(gMaestra.ID))

                        Application.DoEvents()
                    End If
                Next
                ' One batch call is made after the loop; if no row cast to CLS_gMaestraInfo, the
                ' list passed is empty.
                m_gMaestraBAL.DesmarcarPoliza(newList)
                TempGridCheckMarksSelection.ClearSelection()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("DesmarcarPolizaBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True

        End Try
    End Sub

    ''' <summary>
    ''' Writes the single checked document's ID, emitter RFC, UUID and total into the session store
    ''' named by SessionId, then closes the form so the caller can read them; this handler does not
    ''' use the bEnableEvents guard.
    ''' </summary>
    Private Sub SeleccionarSINFBarButtonItem_ItemClick1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SeleccionarSINFBarButtonItem.ItemClick

        Try
            If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                ' Exactly one checked row is required, because the session variables can hold only
                ' one document.
                If TempGridCheckMarksSelection.SelectedCount > 1 Then
                    MessageBox.Show("Solo se puede seleccionar un XML, favor de verificar.", "",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim gMaestra As CLS_gMaestraInfo

                If SessionId > 0 Then
                    gMaestra = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), CLS_gMaestraInfo)

                    If gMaestra IsNot Nothing Then
                        ' The session store is reached through stringConexionSINF, not through the
                        ' form's default connection.
                        Dim sesion = New LORVAVEX.MINETRA.CoreFoundation.eBook.CLS_SESS_VARS(CStr(SessionId)) With {.ConnectionString = stringConexionSINF}

                        sesion.putVar("ID_FIELD", CStr(gMaestra.ID))
                        sesion.putVar("RFCEmisor_FIELD", gMaestra.RFCEmisor)
                        sesion.putVar("UUID_FIELD", gMaestra.uuid)
                        sesion.putVar("TOTAL_FIELD", CStr(gMaestra.Total))

                        ' The form closes only after all four variables are written; if the row is
                        ' not a CLS_gMaestraInfo, nothing is written and the form stays open.
                        Me.Close()

                    End If
                Else
                    MessageBox.Show("SessionId es igual a 0, favor de verificar.", "",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                MessageBox.Show("No ha seleccionado ningún XML, favor de verificar.", "",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "Informacion",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the group-creation dialog with the checked rows and the selected process month and
    ''' year, then clears the selection once the dialog closes.
    ''' </summary>
    Private Sub CrearGruposBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CrearGruposBarButtonItem.ItemClick

        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then

                Dim ListaGMaestra As New List(Of CLS_gMaestraInfo)

                For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    ' DirectCast throws for a row of another type, and the Catch below shows that
                    ' error before the dialog opens.
                    ListaGMaestra.Add(DirectCast(TempGridCheckMarksSelection.GetSelectedRow(i), CLS_gMaestraInfo))
                Next

                If ListaGMaestra.Count > 0 Then
                    Using _newForm As New GroupCreationForm
                        _newForm.gMaestraList = ListaGMaestra
                        ' The month combo is zero-based, so index 0 is sent as month 1; this is
                        ' the inverse of LoadActualDate.
                        _newForm.MesProceso = MonthComboBoxEdit.SelectedIndex + 1
                        _newForm.AnioProceso = CType(AnioSpinEdit.EditValue, Integer)
                        _newForm.ShowDialog()
                    End Using

                    TempGridCheckMarksSelection.ClearSelection()
                End If


            Else
                MessageBox.Show("Debe seleccionar al menos un Comprobante para hacer el Grupo.", "",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "Informacion",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the groups list as a modal dialog and disposes it when it closes; the form's flag and
    ''' cursor are not touched.
    ''' </summary>
    Private Sub GruposBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles GruposBarButtonItem.ItemClick

        Using _newForm As New GroupsListForm
            _newForm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Presets the filters to the current year and month; the month index is the month minus one,
    ''' so March selects index 2.
    ''' </summary>
    Private Sub LoadActualDate()

        AnioSpinEdit.EditValue = Now.Year
        MonthComboBoxEdit.SelectedIndex = Now.Month - 1

    End Sub

    ''' <summary>
    ''' Reruns the form's load handler and then puts back the month and year that were selected
    ''' before it, so the search runs on the same period rather than on the defaults the load may
    ''' set.
    ''' </summary>
    Private Sub ReloadData()
        ' The flag is raised first so the load and search calls can run, and it is left False when
        ' the reload ends.
        bEnableEvents = True
        Dim LastMonth As String = CType(MonthComboBoxEdit.SelectedItem, String)
        Dim LastYear As Integer = CType(AnioSpinEdit.EditValue, Integer)
        xGDC100011_Load(Me, New EventArgs)
        AnioSpinEdit.EditValue = LastYear
        MonthComboBoxEdit.SelectedItem = LastMonth
        SearchSimpleButton.PerformClick()
        bEnableEvents = False
    End Sub

    ''' <summary>
    ''' Restores the saved per-user grid layout for the given origin and sets which party columns
    ''' show: Clientes shows the receptor, Proveedores shows the emitter, and Recibos de Nómina
    ''' leaves the columns as the restored layout has them.
    ''' </summary>
    Private Sub VerifyGridLayout(ByVal Origen As String)
        Dim tmpLayout As New CLS_xtraGridControl

        ' Matching is exact and case-sensitive; any other origin changes neither
        ' OrigenSeleccionado nor the layout, but column widths are still best-fitted below.
        If String.Equals(Origen, "Recibos de Nómina".Trim) Then

            OrigenSeleccionado = "Recibos de Nómina".Trim

            tmpLayout.RestoreDevexpressLayout(GetNameLayout("Recibos de Nómina"), ImportGrid1View)

        ElseIf String.Equals(Origen, "Clientes".Trim) Then

            OrigenSeleccionado = "Clientes".Trim

            tmpLayout.RestoreDevexpressLayout(GetNameLayout("Clientes"), ImportGrid1View)

            RFCEmisorGridColumn.Visible = False
            RazonSocialEmisorGridColumn.Visible = False

            RFCReceptorGridColumn.Visible = True
            RazonSocialReceptorGridColumn.Visible = True

        ElseIf String.Equals(Origen, "Proveedores".Trim) Then

            OrigenSeleccionado = "Proveedores".Trim

            tmpLayout.RestoreDevexpressLayout(GetNameLayout("Proveedores"), ImportGrid1View)

            RFCEmisorGridColumn.Visible = True
            RazonSocialEmisorGridColumn.Visible = True

            RFCReceptorGridColumn.Visible = False
            RazonSocialReceptorGridColumn.Visible = False

        End If

        ' Column widths are fitted after visibility changes so that newly shown columns get sized
        ' too.
        ImportGrid1View.BestFitColumns()

    End Sub

    Private Function GetNameLayout(ByVal Origen As String) As String

        ' The layout key is the form Name, then the user's initials, then the origin with its
        ' spaces removed; for initials "AB" and origin "Recibos de Nómina" it ends in
        ' "ABRecibosdeNómina".
        Return String.Format("{0}{1}{2}", Name, gUsuario.Iniciales, Origen.Replace(" ", ""))
    End Function

    Private Function GetPathFileLayout(ByVal Origen As String) As String

        ' Visual Basic strings have no escape sequences, so the literal "\\Temp\\" puts two
        ' backslashes on each side; the file name is "v", the form Name, the initials and the
        ' origin without spaces, followed by ".xml".
        Return String.Format("{0}{1}v{2}{3}{4}.xml", Environment.CurrentDirectory, "\\Temp\\", Name,
                                    gUsuario.Iniciales, Origen.Replace(" ", ""))
    End Function

    ''' <summary>
    ''' Checks each checked document's status and, for documents whose state is VIGENTE or
    ''' CANCELADO, saves the new status and counts the results, then shows a summary and refreshes
    ''' the grid.
    ''' </summary>
    Private Sub ValidarVsSATBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ValidarVsSATBarButtonItem.ItemClick
        Dim _FacturasCanceladasSAT As Integer = 0
        Dim _FacturasCanceladasSinfDB As Integer = 0
        Dim _FacturasNoEncontradasEnSAT As Integer = 0
        ' The wait form opens before the Try, so the early exit below still reaches Finally, which
        ' closes it, clears the selection and runs the search.
        SplashScreenManager1.ShowWaitForm()

        Try


            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Factura para Validar En SAT.")

                Exit Sub
            End If

            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                For j As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                    SplashScreenManager1.SetWaitFormDescription(String.Format("Validando {0} de {1}", (j + 1), TempGridCheckMarksSelection.SelectedCount.ToString))
                    Application.DoEvents()

                    Dim cBAL = New CLS_ComprobanteBAL
                    Dim gMaestraBAL = New CLS_gMaestraBAL
                    Dim gMaestra = TryCast(TempGridCheckMarksSelection.GetSelectedRow(j), CLS_gMaestraInfo)

                    If gMaestra IsNot Nothing Then

                        If gMaestra.Cancelado Then
                            ' Documents already marked cancelled in the system are counted before
                            ' any status is looked at.
                            _FacturasCanceladasSinfDB = _FacturasCanceladasSinfDB + 1
                        End If

                        Dim EstatusValido As Boolean = True

                        Dim NoFoundSAT As Boolean = False
                        Dim MyXMLDoc As New XmlDocument
                        Dim MyDSet As New DataSet
                        ' Loading into an XmlDocument makes malformed XML throw, which ends the
                        ' whole loop through the Catch below.
                        MyXMLDoc.LoadXml(gMaestraBAL.GetXML(gMaestra.ID))

                        Dim Importe As Decimal = 0

                        Dim infoXML = New CLS_ComprobanteInfo()
                        infoXML.CFDXML = gMaestraBAL.GetXML(gMaestra.ID)

                        Dim bal = New CLS_IoXMLBAL

                        ' The addenda node is removed before the DataSet reads the XML.
                        bal.RemoveAddendaNode(infoXML)

                        Dim StrXML As New StringReader(infoXML.CFDXML)

                        MyDSet.ReadXml(StrXML)
                        Dim XMlTable As New DataTable

                        ' The total is read from the first row of the first table the DataSet
                        ' infers from the document.
                        Importe = CDec(MyDSet.Tables(0).Rows(0)("total").ToString)

                        Dim EstadoSat As String = ""

                        ' NoFoundSAT becomes True for VIGENTE or CANCELADO: VIGENTE keeps
                        ' EstatusValido True and CANCELADO sets it False; any other state sends
                        ' the row to the not-found count.
                        If EstadoSat = "VIGENTE" Or EstadoSat = "CANCELADO" Then
                            NoFoundSAT = True

                            If EstadoSat = "VIGENTE" Then
                                EstatusValido = True
                            End If
                            If EstadoSat = "CANCELADO" Then
                                EstatusValido = False
                            End If
                        End If

                        If NoFoundSAT Then
                            ' In both outcomes the row is stored as valid; only Cancelado and the
                            ' Informacion text differ.
                            If EstatusValido = False Then
                                _FacturasCanceladasSAT = _FacturasCanceladasSAT + 1
                                gMaestra.Cancelado = True
                                gMaestra.Informacion = "Cancelado"
                                gMaestra.IsValid = True
                            Else
                                gMaestra.Cancelado = False
                                gMaestra.Informacion = "Documento Válido."
                                gMaestra.IsValid = True
                            End If
                            ' Same sign rules as in validation: Total, Subtotal and Iva
                            ' non-negative.
                            gMaestra.Total = If(gMaestra.Total < 0, gMaestra.Total * -1, gMaestra.Total)
                            gMaestra.Subtotal = If(gMaestra.Subtotal < 0, gMaestra.Subtotal * -1, gMaestra.Subtotal)
                            gMaestra.Iva = If(gMaestra.Iva < 0, gMaestra.Iva * -1, gMaestra.Iva)

                            ' The return value only decides whether the wait form shows the saving
                            ' message.
                            If gMaestraBAL.ActualizarFechaCambioEstatus(gMaestra) Then
                                SplashScreenManager1.SetWaitFormDescription(String.Format("Guardando Estatus de Factura {0} de {1}",
                                                                                          (j + 1),
                                                                                          TempGridCheckMarksSelection.SelectedCount.ToString))
                            End If


                        Else
                            _FacturasNoEncontradasEnSAT = _FacturasNoEncontradasEnSAT + 1


                        End If
                    Else
                        SplashScreenManager1.SetWaitFormDescription(String.Format("No se encontró Factura {0} de {1}",
                                                                                          (j + 1),
                                                                                          TempGridCheckMarksSelection.SelectedCount.ToString))
                    End If

                Next
                Dim Mensaje As String = "El proceso de validación ha finalizado, se encontraron: " + vbNewLine + _FacturasCanceladasSAT.ToString + " comprobantes cancelados en SAT." &
                    vbNewLine + _FacturasCanceladasSinfDB.ToString + " comprobantes cancelados en el Sistema." + vbNewLine + _FacturasNoEncontradasEnSAT.ToString + " comprobantes NO encontrados en el SAT." &
                       vbNewLine + "Los comprobantes han sido actualizados en base a la información del SAT, de la siguiente manera: " + vbNewLine + _FacturasCanceladasSAT.ToString + " comprobantes cancelados en SAT." &
                    vbNewLine + _FacturasCanceladasSAT.ToString + " comprobantes cancelados en el Sistema."
                SplashScreenManager1.SetWaitFormDescription("Validación Finalizada")
                MessageBox.Show(Mensaje, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            TempGridCheckMarksSelection.ClearSelection()
            SetProgramMessage("")
            bEnableEvents = True
            Cursor = Cursors.Default
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            SearchBarButtonItem.PerformClick()
        End Try
    End Sub


    ''' <summary>
    ''' Loads the user's permission array and applies it by index: 0 enables cancellation, 1 enables
    ''' SAT validation, and 2, 3 and 4 add Clientes, Proveedores and Recibos de Nómina to the origin
    ''' label; the cancel handler also reads index 5.
    ''' </summary>
    Private Sub LoadUserPermissions()
        Try
            Dim _bal As New CLS_PermissionBAL
            ZalrevikPermissions = _bal.GetUserPermissionsOverZalrevik
            ' When no permissions come back, the buttons and label keep their current state.
            If ZalrevikPermissions IsNot Nothing Then
                'permisos de Import Facturas
                CancelarBarButtonItem.Enabled = ZalrevikPermissions(0)
                ValidarVsSATBarButtonItem.Enabled = ZalrevikPermissions(1)

                If ZalrevikPermissions(2) = True Then
                    ' Names are quoted and comma-separated, with a comma added only after the
                    ' first name, so indexes 2 and 4 on an empty label give "'Clientes','Recibos
                    ' de Nómina'".
                    OrigenLabelControl.Text = OrigenLabelControl.Text & If(OrigenLabelControl.Text <> String.Empty,
                                                                           ",'Clientes'", "'Clientes'")
                End If
                If ZalrevikPermissions(3) = True Then
                    OrigenLabelControl.Text = OrigenLabelControl.Text & If(OrigenLabelControl.Text <> String.Empty,
                                                                           ",'Proveedores'", "'Proveedores'")
                End If
                If ZalrevikPermissions(4) = True Then
                    OrigenLabelControl.Text = OrigenLabelControl.Text & If(OrigenLabelControl.Text <> String.Empty,
                                                                           ",'Recibos de Nómina'",
                                                                           "'Recibos de Nómina'")
                End If

            End If
        Catch ex As Exception
            ' Failures are shown and not rethrown, so the form stays open and ZalrevikPermissions
            ' holds whatever was assigned before the error.
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Disables the five XML and PDF view and download buttons when the general configuration's
    ''' import source is not ArchivosXML; with no configuration, the buttons are left as they are.
    ''' </summary>
    Private Sub ActDesButtons()
        Dim MyCfg As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().GetGeneralConfig()
        If Not IsNothing(MyCfg) Then
            ' And evaluates both operands, so the ImportSource comparison runs even when the first
            ' test is False.
            If Not IsDBNull(MyCfg.ImportSource) And MyCfg.ImportSource <> CLS_GeneralConfigInfo.OriginImportSource.ArchivosXML Then
                VerXMLBarButtonItem.Enabled = False
                DownloadPDFBarButtonItem.Enabled = False
                DownloadXMLBarButtonItem.Enabled = False

                VerPdfBarButtonItem.Enabled = False
                VerPrintFormatBarButtonItem.Enabled = False

            End If
        End If

    End Sub

#End Region




    Private Sub ExportarEspiritbarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarEspiritbarButtonItem.ItemClick

    End Sub

    ''' <summary>
    ''' Activates the license service, fetches the project by ID and returns its system connection
    ''' string; an empty string is returned both for an unknown project and after an error, so
    ''' callers cannot tell those two cases apart.
    ''' </summary>
    Private Function BuscaConexionEspirit(IDproy As Integer) As String
        Try
            Dim proy As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            Dim licencia As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
            licencia.LicenseServiceActive()
            Dim proyecto As New LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            proyecto = licencia.GetProject(IDproy)
            If proyecto IsNot Nothing Then
                Dim cfgInit As New LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99
                Return proy.GetConnectionStringsObject(proyecto).SystemConnectionString
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show($"BuscaConexionEspirit: {ex.Message}")
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Follows the same lookup path as BuscaConexionEspirit but returns the DbSystem value, with an
    ''' empty string on a missing project or after an error.
    ''' </summary>
    Private Function BuscaBaseDatosEspirit(IDproy As Integer) As String
        Try
            Dim proy As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            Dim licencia As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
            licencia.LicenseServiceActive()
            Dim proyecto As New LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            proyecto = licencia.GetProject(IDproy)
            If proyecto IsNot Nothing Then
                Dim cfgInit As New LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99
                Return proy.GetConnectionStringsObject(proyecto).DbSystem
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show($"BuscaBaseDatosEspirit: {ex.Message}")
            Return ""
        End Try

    End Function

End Class
