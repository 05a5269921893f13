Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

''' <summary>
''' Catalog of the classifications (agrupaciones) the vouchers are filed under: add, rename and
''' delete. Deleting one opens Clasificaciones.xGDC220010, which moves its vouchers to another
''' classification of the same parent and removes it.
''' </summary>
Public Class xGDC120010

    ''' <summary>The classification being edited; Id 0 for a new one.</summary>
    Private Current As CLS_AgrupacionesInfo = New CLS_AgrupacionesInfo

    ''' <summary>
    ''' A load failure is shown as a warning prefixed with the method name, and the form stays open.
    ''' </summary>
    Private Sub xGDC120010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            LoadAgrupaciones()
        Catch ex As Exception
            MessageBox.Show(String.Format("xGDC120010_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the whole list, then loads the editors from whatever row the grid focuses. When no
    ''' row is focused, the editors are cleared for a new classification.
    ''' </summary>
    Private Sub LoadAgrupaciones()
        AgrupacionesGridControl.DataSource = (New CLS_AgrupacionesBAL).GetEntityObjects()
        ShowCurrent(TryCast(AgrupacionesGridView.GetFocusedRow(), CLS_AgrupacionesInfo))
    End Sub

    ''' <summary>
    ''' Current is the grid's own row object, not a copy. Save therefore writes the edited values
    ''' into that row before the list is reloaded. A Nothing argument becomes a blank object with Id
    ''' 0.
    ''' </summary>
    Private Sub ShowCurrent(ByVal Info As CLS_AgrupacionesInfo)
        Current = If(Info, New CLS_AgrupacionesInfo)
        NombreTextEdit.Text = Current.Nombre
        OrigenComboBoxEdit.EditValue = Current.Origen
        TipoComprobanteComboBoxEdit.EditValue = Current.TipoComprobante
    End Sub

    Private Sub AgrupacionesGridView_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles AgrupacionesGridView.FocusedRowChanged
        ShowCurrent(TryCast(AgrupacionesGridView.GetFocusedRow(), CLS_AgrupacionesInfo))
    End Sub

    Private Sub NewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles NewBarButtonItem.ItemClick
        ' Save will then send a blank object with Id 0 instead of the focused row.
        ShowCurrent(Nothing)
        NombreTextEdit.Focus()
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            ' Only the name is required. An empty Origen or TipoComprobante is saved as an empty
            ' string, because Convert.ToString(Nothing) returns "".
            If String.IsNullOrWhiteSpace(NombreTextEdit.Text) Then
                MessageBox.Show("Capture el nombre de la clasificación.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Current.Nombre = NombreTextEdit.Text.Trim()
            Current.Origen = Convert.ToString(OrigenComboBoxEdit.EditValue)
            Current.TipoComprobante = Convert.ToString(TipoComprobanteComboBoxEdit.EditValue)
            Call (New CLS_AgrupacionesBAL).Save(Current)
            ' Reloading rebinds the grid, so Current is replaced by whatever row is focused
            ' afterwards.
            LoadAgrupaciones()
            MessageBox.Show("Clasificación guardada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub DeleteBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeleteBarButtonItem.ItemClick
        Dim Info As CLS_AgrupacionesInfo = TryCast(AgrupacionesGridView.GetFocusedRow(), CLS_AgrupacionesInfo)
        ' A row with Id 0 or less has never been saved, so there is nothing to delete.
        If Info Is Nothing OrElse Info.Id <= 0 Then
            MessageBox.Show("Seleccione la clasificación a eliminar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The move of the vouchers and the removal itself happen in that dialog.
        Using Frm As New Clasificaciones.xGDC220010
            Frm.AgrupacionInfo = Info
            Frm.ShowDialog(Me)
        End Using
        ' The list is reloaded whatever the dialog result, since the result is not read.
        LoadAgrupaciones()
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
