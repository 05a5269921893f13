' Lists the saved import configurations in a list view and lets the user edit, run or delete the
' selected one. The first activation fills the list through loadBookItems, which stores each
' configuration's id as the second subitem; the three button handlers read that subitem back as
' the id they work on. The handlers share the bEnableEvents flag: each returns at once if it is
' False, clears it while working and restores it in Finally. A click that arrives while a dialog
' is open or while DoEvents is pumping messages is therefore ignored. Running an import hands the
' id to a modal progress dialog.
#Region " Imports "
Imports LORVAVEX.MINETRA.CoreFoundation
#End Region

Public Class ImportVirtualBookConfigForm
#Region " Declaraciones "
    Dim Estatus_Splash As Boolean = False
    Private trdProgress As System.Threading.Thread
    Private trdProcess As System.Threading.Thread
    Private Seconds, Minutes, Hours As Integer
    Private bContinua As Boolean = True, bInicio As Boolean = True
    Dim m_SessionId As String = ""
    Private Const ModuleName As String = "gMaestra."
    Private m_bookId As Integer
    Private ID_Select As Integer
    Private FinishImport As Boolean = False
#End Region

    Private Sub ImportVirtualBookConfigForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' bStart lets the loading run only once; later activations, such as returning from a
        ' dialog, skip it.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                Try
                    ' Clearing the flag stops button handlers from starting while loadBookItems
                    ' calls DoEvents.
                    bEnableEvents = False
                    FormNameBarStaticItem.Caption = Me.Name
                    Cursor = Cursors.WaitCursor

                    loadBookItems()

                    If FinishImport Then
                        FinishImport = False
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error en la función ImportVirtualBookConfigForm_Activated(" & ex.TargetSite.Name & "): " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' Finally restores the cursor and the flag even when loading throws.
                    Cursor = Cursors.Default
                    bEnableEvents = True
                    SetProgramMessage("")
                    Application.DoEvents()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Permite modificar la configuracaion
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub BarButtonItemModificar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemModificar.ItemClick
        Dim oBAL As New Zalrevik.Core.BusinessLayer.CLS_gConf_ImportVirtualBAL
        Dim oConfigRel As New Zalrevik.Core.EntityObjects.CLS_gConf_ImportVirtualInfo
        ' The confirmation is asked before the guard check, so the question still appears while
        ' another action is running, and the handler then leaves silently.
        If MessageBox.Show("¿Desea Modificar la configuracion seleccionada?", "Modificar", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then

            If bEnableEvents = False Then Exit Sub
            bEnableEvents = False

            Try
                If Me.lsvVirtualBooks.SelectedItems.Count = 0 Then
                    MessageBox.Show("Debe seleccionar una Configuracion", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Exit Sub inside Try still runs Finally, so the flag is restored.
                    Exit Sub
                End If

                ' The implicit String to Integer conversion throws on non-numeric text, and the
                ' Catch below reports it.
                Dim IrDetalleAbierto As Integer = lsvVirtualBooks.SelectedItems.Item(0).SubItems(1).Text
                ' The editor opens only when the business layer returns an entity for this id;
                ' otherwise nothing happens.
                oConfigRel = oBAL.GetEntityObject(IrDetalleAbierto)
                If Not oConfigRel Is Nothing Then
                    Dim ofrm As New ImportConfigEditForm
                    ' The editor receives only the id, not the entity loaded above.
                    ofrm.IdConf = IrDetalleAbierto
                    ofrm.ShowDialog()
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                bEnableEvents = True
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Realiza la importacion de la configuracion Seleccionada
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub BarButtonItemImportar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemImportar.ItemClick
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False

        Try

            If MessageBox.Show("¿Desea Iniciar el Proceso de Importacion?", "Importar", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                SetProgramMessage("Actualizando  informacion ....")
                If Me.lsvVirtualBooks.SelectedItems.Count = 0 Then
                    MessageBox.Show("Debe seleccionar una Configuracion", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Leaving here still runs Finally, which resets the cursor, the flag and the
                    ' status message.
                    Exit Sub
                End If

                Dim itmBook As ListViewItem = Me.lsvVirtualBooks.SelectedItems.Item(0)
                SetProgramMessage("Actualizando el book virtual...")
                ' DoEvents lets the status message repaint before the modal dialog takes over.
                System.Windows.Forms.Application.DoEvents()
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Dim mFrm As New frmProgressBar
                ' The selected configuration's id, read as text from the second subitem, tells the
                ' progress form what to import.
                mFrm.ID_Select = itmBook.SubItems(1).Text
                mFrm.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                mFrm.Dispose()
            Else
                MessageBox.Show("Proceso Cancelado", "Importar", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Cursor = Cursors.Default
            bEnableEvents = True
            SetProgramMessage("")
        End Try
    End Sub

    ''' <summary>
    ''' Permite eliminar la configuraation
    ''' </summary>
    '''<param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub BarButtonItemEliminar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemEliminar.ItemClick
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Try
            Dim oBAL As New Zalrevik.Core.BusinessLayer.CLS_gConf_ImportVirtualBAL
            If Me.lsvVirtualBooks.SelectedItems.Count = 0 Then
                MessageBox.Show("Debe seleccionar una Configuracion", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The id is read before confirmation, so a non-numeric subitem fails before the user
            ' is asked.
            Dim idConfig As Integer = lsvVirtualBooks.SelectedItems.Item(0).SubItems(1).Text

            If MessageBox.Show("¿Desea Elimar la Configuracion?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                oBAL.Delete(idConfig)
                ' The list is emptied first because loadBookItems only appends and would otherwise
                ' duplicate rows.
                Me.lsvVirtualBooks.Clear()
                loadBookItems()
                MessageBox.Show("COnfiguracion Eliminada", "Eliminar", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            SetProgramMessage("")
        End Try
    End Sub

    ''' <summary>
    ''' Carga las configuraciones de Importacion
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub loadBookItems()
        Try
            SetProgramMessage("Obteniendo books virtuales...")
            System.Windows.Forms.Application.DoEvents()
            Dim oBAL As New eBook.BusinessLayer.CLS_BookVirtual
            Dim oBOV As New Zalrevik.Core.EntityObjects.CLS_gConf_ImportVirtualInfo
            Dim data As System.Data.DataTable
            data = New Zalrevik.Core.BusinessLayer.CLS_gConf_ImportVirtualBAL().GetSimpleHelpTable

            ' A null or empty table adds nothing and leaves the list as it is.
            If Not data Is Nothing AndAlso data.Rows.Count > 0 Then
                Dim lvi As ListViewItem
                For Each row As DataRow In data.Rows
                    ' Column 1, trimmed, becomes the visible text with image index 0; a row (7, "
                    ' Ventas ") gives an item "Ventas" with subitem "7".
                    lvi = New ListViewItem(row.Item(1).ToString.Trim, 0)
                    ' Column 0 is kept as the second subitem, which is the id the button handlers
                    ' read.
                    lvi.SubItems.Add(row.Item(0))

                    lsvVirtualBooks.Items.Add(lvi)
                    ' DoEvents per row keeps the window responsive on long lists; callers clear
                    ' bEnableEvents first so clicks processed here do nothing.
                    System.Windows.Forms.Application.DoEvents()
                Next
            End If
        Catch ex As Exception
            ' Errors are shown, not rethrown, so callers carry on to their own Finally blocks as
            ' normal.
            MessageBox.Show("Error en la función EC300013.loadBookItems(" & ex.TargetSite.Name & "): " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty table that copies only the column names of dt; each column is added with
    ''' the default String type, whatever its source type, and no rows are copied.
    ''' </summary>
    Private Function GetStructTable(ByVal dt As System.Data.DataTable) As System.Data.DataTable
        Dim ndt As New System.Data.DataTable
        For Each col As System.Data.DataColumn In dt.Columns
            ndt.Columns.Add(col.ColumnName)
        Next
        Return ndt
    End Function

End Class
