' Windows form for choosing which catalog accounts count as third-party accounts, shown as two
' bound tree lists: the full catalog on one side and the chosen accounts on the other. Rows move
' between the two DataTables, one checked node at a time, all at once, or by group code. Save runs
' on a background thread through the callback object. It reports progress with string step codes,
' which CallBack_GralCallBack turns into splash, cursor and flag changes. Every handler checks and
' toggles the shared bEnableEvents flag so that actions do not overlap.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports System.Threading

Namespace DIOT
Public Class DiotThirdPartyAccountsForm


    ''' <summary>
    ''' Created in GetConfig and used only there to read the account catalog.
    ''' </summary>
    Private DIOTBAL As BusinessLayer.DIOT.CLS_DIOT_BAL
    ''' <summary>
    ''' Used in GetConfig and in AddAccountsBarButtonItem_ItemClick; Save builds its own local
    ''' instance of this type.
    ''' </summary>
    Private CuentasTerceros As BusinessLayer.DIOT.CLS_CuentasTerceros_BAL
    ''' <summary>
    ''' Holds the accounts already chosen and is bound to CuentasProveedoresTreeList. Save writes
    ''' exactly these rows.
    ''' </summary>
    Private dtAccountsSuppliers As DataTable
    ''' <summary>
    ''' Holds the catalog accounts not yet chosen and is bound to CuentasOrigenTreeList. Rows are
    ''' copied by ItemArray between this table and dtAccountsSuppliers, so both need the same column
    ''' order.
    ''' </summary>
    Private dtAccounts As DataTable
    ''' <summary>
    ''' Supplies OriginCuentas, which scopes loading, deleting and saving to one account origin.
    ''' </summary>
    Private configInfo As EntityObjects.DIOT.CLS_ConfigDIOT_Info
    Private Callback As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Private Splash As PROCNASA.Controls.CTRL_LoadingSplash

    Private Sub DiotThirdPartyAccountsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The flag is cleared while loading, so other handlers that check it do nothing until
            ' setup ends.
            If bEnableEvents Then
                bEnableEvents = False
                Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Windows8, DevExpress.Utils.HorzAlignment.Default)

                Callback = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
                ' The handler must be attached before any Save runs, because Save reports its
                ' progress only through this event.
                AddHandler Callback.GralCallBack, AddressOf CallBack_GralCallBack

                GetConfig()
                bEnableEvents = True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("DiotThirdPartyAccountsForm_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub AddSimpleButton_Click(sender As Object, e As EventArgs) Handles AddSimpleButton.Click
        Try
            If bEnableEvents Then
                bEnableEvents = False

                Dim checkedNode = CuentasOrigenTreeList.GetAllCheckedNodes

                ' With nothing checked, the handler warns the user and restores the flag before
                ' returning, so the form does not stay locked.
                If checkedNode Is Nothing OrElse checkedNode.Count <= 0 Then
                    MessageBox.Show("Seleccione un cuenta", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bEnableEvents = True
                    Return
                End If

                For Each node In checkedNode
                    ' Matches by NumeroCuenta and copies only the first match. If several rows
                    ' share a number, one copy is moved.
                    Dim R = dtAccounts.Select(String.Format("NumeroCuenta = '{0}'", node.GetValue("NumeroCuenta")))
                    If R IsNot Nothing AndAlso R.Length > 0 Then
                        dtAccountsSuppliers.Rows.Add(R(0).ItemArray)
                        node.Remove()
                    End If
                Next

                ' AcceptChanges commits the pending row changes, so any rows marked deleted leave
                ' the table.
                dtAccounts.AcceptChanges()
                bEnableEvents = True
            End If
        Catch ex As Exception
            bEnableEvents = True
            MessageBox.Show(String.Format("AddSimpleButton_Click: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    Private Sub RemoveSimpleButton_Click(sender As Object, e As EventArgs) Handles RemoveSimpleButton.Click
        Try
            If bEnableEvents Then
                bEnableEvents = False

                Dim checkedNode = CuentasProveedoresTreeList.GetAllCheckedNodes

                If checkedNode Is Nothing OrElse checkedNode.Count <= 0 Then
                    MessageBox.Show("Seleccione un cuenta", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bEnableEvents = True
                    Return
                End If

                ' Mirror of AddSimpleButton_Click with the two tables swapped.
                For Each node In checkedNode
                    Dim R = dtAccountsSuppliers.Select(String.Format("NumeroCuenta = '{0}'", node.GetValue("NumeroCuenta")))
                    If R IsNot Nothing AndAlso R.Length > 0 Then
                        dtAccounts.Rows.Add(R(0).ItemArray)
                        node.Remove()
                    End If
                Next

                dtAccountsSuppliers.AcceptChanges()
                bEnableEvents = True
            End If
        Catch ex As Exception
            bEnableEvents = True
            MessageBox.Show(String.Format("RemoveSimpleButton_Click: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub AddAllSimpleButton_Click(sender As Object, e As EventArgs) Handles AddAllSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False
            ' DataTable.Merge appends the rows, or updates rows with the same primary key if one
            ' is defined. For example, with no key, 3 catalog rows and 2 chosen rows give 5 chosen
            ' rows and an empty catalog.
            dtAccountsSuppliers.Merge(dtAccounts)
            dtAccounts.Clear()
            bEnableEvents = True
        End If

    End Sub

    Private Sub RemoveAllSimpleButton_Click(sender As Object, e As EventArgs) Handles RemoveAllSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False
            dtAccounts.Merge(dtAccountsSuppliers)
            dtAccountsSuppliers.Clear()
            bEnableEvents = True
        End If
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            If bEnableEvents Then
                ' The flag is not cleared here; the BEGIN step that Save fires first does that,
                ' and FINISHED or ERROR restore it.
                Callback.RunMethod(New Thread(
                                   Sub()
                                       Save()
                                   End Sub))
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message))
        End Try
    End Sub

    Private Sub Save()
        Dim Transaction As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction = Nothing
        Try

            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "BEGIN"})

            Dim CuentasTerceros As New BusinessLayer.DIOT.CLS_CuentasTerceros_BAL
            ' One transaction wraps the delete and every insert, so a failure rolls back the whole
            ' save.
            Transaction = New PROCNASA.DataAccess.CLS_SqlCommandWithTransaction(PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            'Delete all
            CuentasTerceros.Delete(configInfo.configGeneral.OriginCuentas, Transaction)

            For index = 0 To dtAccountsSuppliers.Rows.Count - 1
                ' The progress text counts from 1. With 4 rows it reads "Guardando 1 de 4" through
                ' "Guardando 4 de 4".
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = String.Format("Guardando {0} de {1}", index + 1, dtAccountsSuppliers.Rows.Count)})

                Dim info As New EntityObjects.DIOT.CLS_CuentasTerceros_Info With {.NumeroCuenta = dtAccountsSuppliers.Rows(index)("NumeroCuenta"), .Origen = configInfo.configGeneral.OriginCuentas}
                CuentasTerceros.Save(info, Transaction)
            Next
            Transaction.CommitTransaction()


            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Guardado correctamente"})
        Catch ex As Exception
            ' The null-conditional call covers a failure before the transaction was created.
            Transaction?.RollBackTransaction()
            Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("Save: {0}", ex.Message)})
        Finally
            Transaction?.Dispose()
        End Try
    End Sub

    Private Sub GetConfig()
        Try
            ' Replacing the placeholder gives "ConfigurationDIOT.xml", a relative path resolved
            ' against the current directory.
            Dim sFileNameConfig As String = "ConfigurationDIOT<0>.xml".Replace("<0>", "")

            If System.IO.File.Exists(sFileNameConfig) Then
                configInfo = EntityObjects.DIOT.CLS_ConfigDIOT_Info.Deserialize(sFileNameConfig)
            Else
                ' Without the file, only OriginCFDI and useContaNET are set; OriginCuentas keeps
                ' whatever the constructor gives it.
                configInfo = New EntityObjects.DIOT.CLS_ConfigDIOT_Info
                configInfo.configGeneral.OriginCFDI = "Zalrevik"
                configInfo.configGeneral.useContaNET = False
            End If

            DIOTBAL = New BusinessLayer.DIOT.CLS_DIOT_BAL
            dtAccounts = DIOTBAL.getCatalogoCuentas(configInfo.configGeneral.OriginCuentas)

            CuentasTerceros = New BusinessLayer.DIOT.CLS_CuentasTerceros_BAL
            dtAccountsSuppliers = CuentasTerceros.getCuentasTerceros(configInfo.configGeneral.OriginCuentas)

            ' Binding happens after both tables are loaded, so each tree list shows its own table.
            CuentasOrigenTreeList.DataSource = dtAccounts
            CuentasProveedoresTreeList.DataSource = dtAccountsSuppliers

        Catch ex As Exception
            Throw New Exception(String.Format("GetConfig: {0}", ex.Message))
        End Try
    End Sub

    Private Sub CallBack_GralCallBack(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try
            ' Steps arrive in the order BEGIN, then SHOWSPLASH once per row, then FINISHED or
            ' ERROR. Only the last two restore the cursor and re-enable events.
            Select Case e.Response.StepCustom
                Case "BEGIN"
                    Cursor = Cursors.WaitCursor
                    bEnableEvents = False
                Case "SHOWSPLASH"
                    ' The splash is shown once and then only its texts are updated for later rows.
                    If Not Splash.Visible Then
                        Splash.Show()
                    End If
                    Splash.SetCaption(e.Response.MssgGral)
                    Splash.SetDescription(e.Response.MssgDet)
                Case "ERROR"
                    If Splash.Visible Then
                        Splash.Hide()
                    End If
                    Cursor = Cursors.Default
                    bEnableEvents = True
                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case "FINISHED"
                    If Splash.Visible Then
                        Splash.Hide()
                    End If
                    Cursor = Cursors.Default
                    bEnableEvents = True
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then
                        MessageBox.Show(e.Response.MssgGral, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub AddAccountsBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddAccountsBarButtonItem.ItemClick
        Try

            ' Builds an IN filter from the group codes of Me.CuentasTerceros, which GetConfig must
            ' have created. Codes "201" and "205" give "CodigoAgrupador In ('201','205')".
            Dim AccountsSuppliers = dtAccounts.Select(String.Format("CodigoAgrupador In ('{0}') ", String.Join("','", Me.CuentasTerceros.CuentasTerceros)))

            For Each accountSupplier In AccountsSuppliers
                dtAccountsSuppliers.Rows.Add(accountSupplier.ItemArray)
                ' Delete only marks the row; the AcceptChanges that follows removes it from
                ' dtAccounts.
                accountSupplier.Delete()
            Next
            dtAccounts.AcceptChanges()

            Dim cuentasResto = dtAccounts.Select(String.Format("CodigoAgrupador Not In ('{0}') ", String.Join("','", Me.CuentasTerceros.CuentasTerceros)))

            ' If every account matched the codes, the matched rows were already removed from dtAccounts.
            If cuentasResto IsNot Nothing AndAlso cuentasResto.Length > 0 Then
                ' CopyToDataTable builds a new table, so the tree list has to be rebound to it.
                dtAccounts = cuentasResto.CopyToDataTable
                CuentasOrigenTreeList.DataSource = dtAccounts
            End If

            Console.WriteLine()
        Catch ex As Exception
            ' Errors here are written to the console and shown to the user.
            Console.WriteLine(ex.Message)
            MessageBox.Show(String.Format("AddAccountsBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
End Namespace
