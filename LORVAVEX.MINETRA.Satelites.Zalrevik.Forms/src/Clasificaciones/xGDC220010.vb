' A dialog that moves records from one grouping into a sibling grouping and then drops the
' original. On load it fills a lookup with the groupings that share the current one's parent but
' not its name. On save it starts a worker thread that, in a single transaction, deletes the old
' grouping and repoints records from the old Id to the chosen one. The worker reports each stage
' through the callback's event, and the form's handler uses it to show or hide a loading splash
' and to display messages. AgrupacionInfo must be assigned before the form loads.
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace Clasificaciones
Public Class xGDC220010


    Private CallBack As CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash
    ''' <summary>
    ''' The grouping being replaced: Load formats its Nombre into the label and filters the lookup
    ''' by its Nombre and ParentId, so leaving it Nothing makes Load fail into its Catch.
    ''' </summary>
    Public Property AgrupacionInfo As CLS_AgrupacionesInfo

#Region "Form"

    Private Sub xGDC220010_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Events are switched off during setup so that handlers triggered while controls are
        ' filled do nothing; the Finally turns them back on even when setup throws.
        If bEnableEvents Then
            bEnableEvents = False
            Try

                MensajeLabelControl.Text = String.Format(MensajeLabelControl.Text, AgrupacionInfo.Nombre)
                Splash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.External, DevExpress.Utils.HorzAlignment.Center)
                CallBack = New CLS_BackgroundCallBack

                ' The handler is attached here so that it is already listening before any worker
                ' started from Guardar fires its first step.
                AddHandler CallBack.GralCallBack, AddressOf Callback_GralCallBack

                FormNameBarStaticItem.Name = Me.Name

                SetProgramMessage("")

                LoadAgrupaciones()

            Catch ex As Exception
                MessageBox.Show(String.Format("xANC340010_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub GuardarSimpleButton_Click(sender As Object, e As EventArgs) Handles GuardarSimpleButton.Click

        If bEnableEvents Then

            Try
                ' Only one worker runs at a time: a thread starts only if none was ever created or
                ' the last one has ended, and otherwise the click is ignored without a message.
                If CallBack.ThreadToRun Is Nothing OrElse Not CallBack.ThreadToRun.IsAlive Then
                    ' Both Ids are read on the UI thread and passed into the lambda, so the worker
                    ' never touches the controls; an empty lookup value converts to 0.
                    Dim NewId = Convert.ToInt32(AgrupacionesLookUpEdit.EditValue)
                    Dim OldId = AgrupacionInfo.Id
                    CallBack.RunMethod(New Threading.Thread(Sub() UpdateAgrupaciones(CallBack, NewId, OldId)))
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("GuardarSimpleButton_Click: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        End If

    End Sub

    Private Sub CancelarSimpleButton_Click(sender As Object, e As EventArgs) Handles CancelarSimpleButton.Click
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            MessageBox.Show(String.Format("CancelarSimpleButton_Click: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The worker's steps arrive here as strings that choose the action, and unknown steps are
    ''' ignored. SHOWLOADING turns events off, so Guardar does nothing until HIDELOADING turns them
    ''' back on.
    ''' </summary>
    Private Sub Callback_GralCallBack(sender As Object, e As CLS_BackgroundResponse)

        Try

            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show(e.Response.MssgError, "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "CANCELLED"
                    MessageBox.Show(e.Response.StrValue, "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "SHOWLOADING"
                    bEnableEvents = False
                    Splash.Show("Espere un momento", "Moviendo facturas...")
                Case "HIDELOADING"
                    Splash.Hide()
                    bEnableEvents = True
                Case "FINISHED"
                    MessageBox.Show(e.Response.StrValue, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        Catch ex As Exception
            MessageBox.Show(String.Format("Callback_GralCallBack: {0}", ex.Message))
        End Try

    End Sub

#End Region

#Region "Private Methods"

    Private Sub LoadAgrupaciones()
        Try
            Dim Agrupaciones As New CLS_AgrupacionesBAL
            Dim AgrupacionesListCol As New List(Of CLS_AgrupacionesInfo)

            AgrupacionesListCol = Agrupaciones.GetEntityObjects()

            ' Keeps siblings only. For example, with the current grouping "A" under ParentId 5,
            ' "B" under 5 is kept, while any "A" and a "C" under 7 are dropped.
            Dim ClasificacionesFnd = AgrupacionesListCol.FindAll(Function(x) x.Nombre <> Me.AgrupacionInfo.Nombre And x.ParentId = Me.AgrupacionInfo.ParentId)

            Dim info As New CLS_AgrupacionesInfo.FieldNames

            With Me.AgrupacionesLookUpEdit
                .Properties.DataSource = ClasificacionesFnd

                Dim infoDisplay = New DevExpress.XtraEditors.Controls.LookUpColumnInfo
                infoDisplay.Caption = info.TipoComprobante

                infoDisplay.FieldName = info.Nombre

                .Properties.Columns.Add(infoDisplay)
                .Properties.DisplayMember = info.Nombre
                ' With "Id" as the value member, EditValue returns the Id that Guardar converts to
                ' NewId.
                .Properties.ValueMember = "Id"

                ' Preselects the first sibling; with no siblings, nothing is selected.
                .ItemIndex = 0
            End With
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadAgrupaciones: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub UpdateAgrupaciones(callback As CLS_BackgroundCallBack, NewId As Integer, OldId As Integer)

        Dim sqlcmdWT As New CLS_SqlCommandWithTransaction(CONFIG.SystemConnectionString)

        Try
            callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWLOADING"})

            Dim GDBL As New CLS_gMaestraBAL
            Dim AgrupacionesBal As New CLS_AgrupacionesBAL
            Dim RegistrosModificados As Integer = 0

            ' Records are repointed only if the delete succeeds; otherwise the commit still runs
            ' and FINISHED reports 0. Both calls share sqlcmdWT, so they commit or roll back
            ' together.
            If AgrupacionesBal.Delete(OldId, sqlcmdWT) Then
                RegistrosModificados = GDBL.UpdateIdAgrupaciones(NewId, OldId, sqlcmdWT)
                ' The result is Yes only when at least one record moved, which closes the modal
                ' dialog and tells the caller that something changed.
                If RegistrosModificados > 0 Then Me.DialogResult = Windows.Forms.DialogResult.Yes
            End If

            sqlcmdWT.CommitTransaction()

            callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED",
                                                                    .StrValue = String.Format("Facturas movidas correctamente: {0}", RegistrosModificados)})

        Catch ex As Exception

            ' Rolling back also undoes the delete of the old grouping.
            If sqlcmdWT IsNot Nothing Then sqlcmdWT.RollBackTransaction()

            ' CancellationPending decides whether the failure is reported as a cancellation or as
            ' an error carrying the exception text.
            If callback.CancellationPending Then
                callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "CANCELLED",
                                                               .StrValue = "La operación fue cancelada"})
            Else
                callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR",
                                                                .MssgError = String.Format("UpdateAgrupaciones: {0}", ex.Message)})
            End If
        Finally
            bEnableEvents = True
            SetProgramMessage("")

            sqlcmdWT.Dispose()

            ' HIDELOADING is fired last, after disposal, so the splash closes and events are
            ' re-enabled only once the work is fully finished.
            callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "HIDELOADING"})

        End Try

    End Sub

#End Region
End Class
End Namespace
