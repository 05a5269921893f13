Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' Moves the vouchers in gMaestraList to another period: their Mes (month name) and Año are
''' rewritten in gMaestra, all in one transaction.
''' </summary>
Public Class ChangeYearForm

    ''' <summary>
    ''' Set by the caller. Load takes the starting period from its first item, and Accept rewrites
    ''' each voucher's period.
    ''' </summary>
    Public Property gMaestraList As List(Of CLS_gMaestraInfo)

    Private Sub ChangeYearForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Name
        ' Starts on the period of the first voucher, or on today's month and year.
        Dim First As CLS_gMaestraInfo = If(gMaestraList IsNot Nothing AndAlso gMaestraList.Count > 0, gMaestraList(0), Nothing)
        ' An Año of zero or less counts as unset and falls back to the current year.
        AnioSpinEdit.EditValue = If(First IsNot Nothing AndAlso First.Año > 0, First.Año, Now.Year)
        ' IndexOf gives -1 when Mes is not one of the combo's items. The fallback then picks index
        ' Now.Month - 1, so in March it selects index 2.
        Dim MonthIndex As Integer = If(First Is Nothing, -1, MonthComboBoxEdit.Properties.Items.IndexOf(First.Mes))
        MonthComboBoxEdit.SelectedIndex = If(MonthIndex >= 0, MonthIndex, Now.Month - 1)
    End Sub

    Private Sub AcceptBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AcceptBarButtonItem.ItemClick
        If MonthComboBoxEdit.SelectedIndex < 0 Then
            MessageBox.Show("Seleccione el mes.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' AnioSpinEdit.Value is a Decimal. CInt rounds it to the nearest whole number.
        Dim Anio As Integer = CInt(AnioSpinEdit.Value)
        ' The stored Mes is the combo item's text, the same text Load looks up with IndexOf.
        Dim Mes As String = CStr(MonthComboBoxEdit.SelectedItem)
        Dim Bal As New CLS_gMaestraBAL
        ' The stored vouchers are read whole, so the save rewrites them with only the period changed.
        Dim Stored As List(Of CLS_gMaestraInfo) = gMaestraList.Where(Function(x) x IsNot Nothing).Select(Function(x) Bal.GetEntityObjects(x.ID)).Where(Function(x) x IsNot Nothing).ToList()
        ' All saves share this transaction, so either every voucher moves or none does.
        Dim Transaction As New CLS_SqlCommandWithTransaction(PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        Try
            For Each Info As CLS_gMaestraInfo In Stored
                Info.Año = Anio
                Info.Mes = Mes
                Bal.Save(Info, Nothing, Transaction)
            Next
            Transaction.CommitTransaction()
        Catch ex As Exception
            ' Rollback undoes any saves already made in the loop. Exit Sub keeps the dialog open
            ' and leaves the caller's objects untouched.
            Transaction.RollBackTransaction()
            MessageBox.Show(String.Format("ChangeYearForm: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Finally
            Transaction.Dispose()
        End Try
        ' The in-memory objects change only after the commit. This includes ones whose ID was no
        ' longer found, while the message counts only the stored ones.
        For Each Info As CLS_gMaestraInfo In gMaestraList.Where(Function(x) x IsNot Nothing)
            Info.Año = Anio
            Info.Mes = Mes
        Next
        MessageBox.Show(String.Format("Comprobantes movidos: {0}", Stored.Count), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        DialogResult = DialogResult.OK
    End Sub

    Private Sub CancelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelBarButtonItem.ItemClick
        DialogResult = DialogResult.Cancel
    End Sub

End Class
