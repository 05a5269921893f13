Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' Moves the vouchers in gMaestraInfoList to another classification (AgrupacionId in gMaestra),
''' all in one transaction.
''' </summary>
Public Class ChangeGroupForm

    ''' <summary>
    ''' Set by the caller before showing the form. Load reads its first item to preselect a
    ''' classification, and Accept saves its vouchers and then updates these same objects in memory.
    ''' </summary>
    Public Property gMaestraInfoList As List(Of CLS_gMaestraInfo)

    Private Sub ChangeGroupForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            With AgrupacionesLookUpEdit.Properties
                ' The lookup shows Nombre and stores Id, so EditValue holds a classification Id,
                ' which Accept converts with CInt.
                .DataSource = (New CLS_AgrupacionesBAL).GetEntityObjects()
                .Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Nombre", "Clasificación"))
                .Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Origen", "Origen"))
                .DisplayMember = "Nombre"
                .ValueMember = "Id"
            End With
            ' Only the first voucher's classification is preselected, even when the others differ.
            If gMaestraInfoList IsNot Nothing AndAlso gMaestraInfoList.Count > 0 AndAlso gMaestraInfoList(0) IsNot Nothing Then
                AgrupacionesLookUpEdit.EditValue = gMaestraInfoList(0).AgrupacionId
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("ChangeGroupForm_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub AcceptBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AcceptBarButtonItem.ItemClick
        ' With no classification chosen, EditValue is Nothing or DBNull, and the handler stops
        ' before any database work.
        If AgrupacionesLookUpEdit.EditValue Is Nothing OrElse IsDBNull(AgrupacionesLookUpEdit.EditValue) Then
            MessageBox.Show("Seleccione la clasificación.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim NewId As Integer = CInt(AgrupacionesLookUpEdit.EditValue)
        Dim Bal As New CLS_gMaestraBAL
        ' The stored vouchers are read whole, so the save rewrites them with only the classification changed.
        Dim Stored As List(Of CLS_gMaestraInfo) = gMaestraInfoList.Where(Function(x) x IsNot Nothing).Select(Function(x) Bal.GetEntityObjects(x.ID)).Where(Function(x) x IsNot Nothing).ToList()
        ' Every Save below gets this transaction, so the new classification is committed for all
        ' stored vouchers or for none.
        Dim Transaction As New CLS_SqlCommandWithTransaction(PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        Try
            For Each Info As CLS_gMaestraInfo In Stored
                Info.AgrupacionId = NewId
                Bal.Save(Info, Nothing, Transaction)
            Next
            Transaction.CommitTransaction()
        Catch ex As Exception
            ' A failure in any save undoes the earlier saves. Exit Sub leaves the dialog open and
            ' the caller's objects unchanged.
            Transaction.RollBackTransaction()
            MessageBox.Show(String.Format("ChangeGroupForm: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Finally
            ' Runs after commit, after rollback, and on the early Exit Sub.
            Transaction.Dispose()
        End Try
        ' This runs only after the commit succeeds. It updates every non-null caller object, while
        ' the count shown uses Stored. For example, with three vouchers where one ID is no longer
        ' found, the message says 2 but all three objects get NewId.
        For Each Info As CLS_gMaestraInfo In gMaestraInfoList.Where(Function(x) x IsNot Nothing)
            Info.AgrupacionId = NewId
        Next
        MessageBox.Show(String.Format("Comprobantes actualizados: {0}", Stored.Count), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Setting DialogResult closes the modal form and reports OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub CancelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelBarButtonItem.ItemClick
        DialogResult = DialogResult.Cancel
    End Sub

End Class
