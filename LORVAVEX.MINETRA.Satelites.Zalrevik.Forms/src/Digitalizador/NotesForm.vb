' Shows the notes attached to one document, lets the user add a note, delete the checked notes and
' export the grid to Excel. Loading and deleting run on threads started through
' Callback.RunMethod. Those threads report only by firing CLS_BackgroundResponseInfo events whose
' StepCustom string CallBack_GralCallBack dispatches on, driving the splash, cursor, grid and
' message boxes. The caller must set UUID, DocId and NewConnectionString before the form loads.
' Load creates Callback and Splash, which every later handler needs. The grid layout is restored
' on Shown and saved on FormClosing under the same derived name.
Namespace Digitalizador
Public Class NotesForm

#Region "Variables Locales"
    ''' <summary>
    ''' Shared by every background run; each thread reports through it and CallBack_GralCallBack
    ''' receives its events.
    ''' </summary>
    Private Callback As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Private Splash As PROCNASA.Controls.CTRL_LoadingSplash
    ''' <summary>
    ''' Tracks the checked grid rows; DeleteNote reads both the count and the rows from it.
    ''' </summary>
    Private TempGridCheckMarksSelection As MINETRA.WinForms.Common.GridCheckBoxRowSelector
#End Region
    ''' <summary>
    ''' Used only in the window title.
    ''' </summary>
    Public Property UUID As String
    ''' <summary>
    ''' Key for listing notes and for the note being saved.
    ''' </summary>
    Public Property DocId As Integer
    ''' <summary>
    ''' Passed to every business-layer call, so all reads and writes use this connection.
    ''' </summary>
    Public Property NewConnectionString As String


    Private Sub NotesForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Configuracion de la ventana Para usar el BackgroundWork
        Me.Text = Me.Text + " a UUID: " + UUID
        Callback = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
        ' The handler is attached before any thread starts, so the first LOAD and SHOWSPLASH
        ' events are not lost.
        AddHandler Callback.GralCallBack, AddressOf CallBack_GralCallBack
        Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Default, DevExpress.Utils.HorzAlignment.Default)
        Callback.RunMethod(New Threading.Thread(Sub()
                                                    LoadNotas()
                                                End Sub))
        ' This is created after the load thread has started, so it must not be needed inside
        ' LoadNotas.
        TempGridCheckMarksSelection = New WinForms.Common.GridCheckBoxRowSelector(GridViewNotas)
    End Sub

    Private Sub NotesForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Shown and FormClosing derive the name the same way from Me.Name, so a saved layout
            ' is found again on the next open.
            Dim sLayoutName = MINETRA.WinForms.Common.Classes.CLS_xtraGridControl.GetLayoutName(Me.Name, Nothing)
            Dim obj As New MINETRA.WinForms.Common.Classes.CLS_xtraGridControl
            obj.RestoreDevexpressLayout(sLayoutName, GridViewNotas)
        Catch ex As Exception
            MessageBox.Show(String.Format("NotesForm_Shown: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub

    Private Sub NotesForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Dim sLayoutName = MINETRA.WinForms.Common.Classes.CLS_xtraGridControl.GetLayoutName(Me.Name, Nothing)
            Dim obj As New MINETRA.WinForms.Common.Classes.CLS_xtraGridControl
            obj.SaveDevexpressLayout(sLayoutName, GridViewNotas)
        Catch ex As Exception
            MessageBox.Show(String.Format("NotesForm_FormClosing: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub

    Private Sub SimpleButtonCancelar_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The save runs synchronously on this thread. Only the reload that follows goes to the
    ''' background. The memo is cleared and the box shown without waiting for that reload.
    ''' </summary>
    Private Sub SimpleButtonAceptar_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonAceptar.Click
        Try
            Dim objNotas As New Core.BusinessLayer.Digitalizador.CLS_gNotasBAL
            Dim infoNotas As New Core.EntityObjects.Digitalizador.CLS_gNotasInfo
            infoNotas.DocId = DocId
            infoNotas.Nota = MemoEditNotas.Text
            objNotas.Save(infoNotas, NewConnectionString)

            Callback.RunMethod(New Threading.Thread(Sub()
                                                        LoadNotas()
                                                    End Sub))
            MemoEditNotas.Text = ""
            MessageBox.Show("Nota Guardada", "Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Unlike the other handlers, failures are rethrown with the method name prefixed
            ' instead of being shown here.
            Throw New Exception(String.Format("SimpleButtonAceptar_Click: {0}", ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemELiminar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemELiminar.ItemClick
        Try
            ' At least one checked row is required; with none, nothing runs and only the warning
            ' appears.
            If TempGridCheckMarksSelection.SelectedCount >= 1 Then
                If MessageBox.Show("Desea eliminar los archivos Seleccionados?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Callback.RunMethod(New Threading.Thread(Sub()
                                                                DeleteNote()
                                                            End Sub))

                End If

            Else
                MessageBox.Show("No se ha seleccionado Conexion a Eliminar", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("BarButtonItemELiminar_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub
    Private Sub BarButtonItemExcel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExcel.ItemClick
        'Exporta la tabla a Excel
        MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridControlNotas)
    End Sub

    ''' <summary>
    ''' Fires events in a fixed order: LOAD, SHOWSPLASH, then LOADGRIDCONTROL with the fetched
    ''' table, or ERROR if something throws. FINISHED always comes last from Finally, so the splash
    ''' is hidden and the cursor restored either way. FINISHED carries no caption, so no box opens
    ''' after a load.
    ''' </summary>
    Public Sub LoadNotas()
        Try
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Obteniendo notas."})
            Dim DT As New DataTable
            Dim objNotas As New Core.BusinessLayer.Digitalizador.CLS_gNotasBAL
            DT = objNotas.GetListNote(DocId, NewConnectionString)

            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOADGRIDCONTROL", .TableValue = DT})
        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("LoadNotas: {0}", ex.Message)})
        Finally
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
        End Try
    End Sub

    Private Sub DeleteNote()
        ' This stays False unless every deletion and the reload after them complete.
        Dim bDeleted As Boolean = False
        Try
            Dim objNotas As New Core.BusinessLayer.Digitalizador.CLS_gNotasBAL
            ' Rows are read by index from the selector. For example, with 3 checked rows the
            ' splash shows "Eliminando nota 1 de 3", then 2 de 3, then 3 de 3.
            For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = String.Format("Eliminando nota {0} de {1}", i + 1, TempGridCheckMarksSelection.SelectedCount)})
                ' NUM_DOC of each checked row identifies the note to delete. If a row is not a
                ' DataRowView, the index access throws and the loop stops at ERROR. Notes deleted
                ' before that point stay deleted.
                Dim NumDoc = CInt(TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("NUM_DOC"))
                objNotas.Delete(NumDoc, NewConnectionString)
            Next
            ' Reloading after the loop refreshes the grid and drops the deleted rows.
            Dim DT As New DataTable
            DT = objNotas.GetListNote(DocId, NewConnectionString)
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOADGRIDCONTROL", .TableValue = DT})
            bDeleted = True
        Catch ex As Exception
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("DeleteNote: {0}", ex.Message)})
        Finally
            ' This sits in Finally, so it also runs after ERROR. MssgGral is set only when every
            ' deletion succeeded, so only then does the handler show a "Notas Eliminadas." box.
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = If(bDeleted, "Eliminar", ""), .MssgDet = "Notas Eliminadas."})
        End Try
    End Sub

    ''' <summary>
    ''' Any StepCustom value not listed here is ignored.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "LOAD"
                    Me.Cursor = Cursors.WaitCursor
                    ' bEnableEvents is True while background work runs and is reset to False on
                    ' ERROR or FINISHED.
                    Me.bEnableEvents = True

                Case "SHOWSPLASH"
                    If Not Splash.Visible Then Splash.Show()
                    Splash.SetCaption(e.Response.MssgGral)
                    Splash.SetDescription(e.Response.MssgDet)

                Case "ERROR"

                    ' ERROR is always followed by FINISHED from the sender's Finally block. The
                    ' Visible checks mean the second event does not hide the splash again.
                    If Splash.Visible Then Splash.Hide()
                    Me.Cursor = Cursors.Default
                    Me.bEnableEvents = False
                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case "FINISHED"
                    If Splash.Visible Then Splash.Hide()
                    Me.Cursor = Cursors.Default
                    Me.bEnableEvents = False
                    ' Only a FINISHED with a caption opens a box. Delete sends one on success; load does not.
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then MessageBox.Show(e.Response.MssgDet, e.Response.MssgGral, MessageBoxButtons.OK)
                Case "LOADGRIDCONTROL"
                    ' The incoming table replaces the previous data source. RefreshDataSource then
                    ' redraws the grid from it.
                    GridControlNotas.DataSource = e.Response.TableValue
                    GridControlNotas.RefreshDataSource()


            End Select
        Catch ex As Exception
            ' Errors raised while handling an event are shown here and do not reach the background
            ' thread.
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
