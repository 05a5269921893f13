' A form where the user picks a directory, lists the files found there in a grid, previews one
' file's contents, and imports the listed files. Loading and importing run on background threads
' through CLS_DIOT_BAL. That layer reports progress through the shared CLS_BackgroundCallBack,
' whose GralCallBack event reaches CallBack_GralCallBack. That handler turns each step name into
' UI changes: splash, cursor, buttons and grid. The Load handler must run first, because it
' creates Callback and DIOTBAL, which every other handler uses. DtFiles is filled only by the
' "UPDATEFILES" step, then read by import and edited by "UPDATEROW".
Imports System.IO
Imports System.Threading
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls

Namespace DIOT
Public Class xGDP110010

    ''' <summary>
    ''' One instance, handed to DIOTBAL in the Load handler, so background work and this form share
    ''' the same progress channel.
    ''' </summary>
    Private Callback As CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash

    Private CompaniaInfo As CLS_CompaniaInfo
    Private CompaniaBAL As CLS_CompaniaBAL
    Private DIOTBAL As CLS_DIOT_BAL

    ''' <summary>
    ''' Stays Nothing until an "UPDATEFILES" step arrives; until then the Import button refuses to
    ''' run.
    ''' </summary>
    Private DtFiles As DataTable

    Private Sub xGDP110010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Setup runs only while the flag is True; the Finally sets it back to True even if
            ' setup throws.
            If bEnableEvents Then
                bEnableEvents = False
                Callback = New CLS_BackgroundCallBack
                AddHandler Callback.GralCallBack, AddressOf Me.CallBack_GralCallBack
                Splash = New CTRL_LoadingSplash(Me)

                ' DIOTBAL raises its progress through this same Callback, which is how its reports
                ' reach CallBack_GralCallBack.
                DIOTBAL = New CLS_DIOT_BAL With {.Callback = Callback}

                CompaniaBAL = New CLS_CompaniaBAL
                CompaniaInfo = CompaniaBAL.GetCompaniaInfo

                ' Import stays off until a load returns at least one file row.
                ImportBarButtonItem.Enabled = False

                NameLabel.Text = String.Format("Empresa:  RFC {0} - Razón Social: {1}", CompaniaInfo.Rfc, CompaniaInfo.RazonSocial)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("xGDP110010_Load: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            bEnableEvents = True
        End Try
    End Sub

    Private Sub LoadBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles LoadBarButtonItem.ItemClick
        Try
            ' An empty path returns with no message, while a path that does not exist shows a
            ' warning.
            If String.IsNullOrEmpty(DirectoryButtonEdit.Text) Then
                Return
            End If

            If Directory.Exists(DirectoryButtonEdit.Text) Then
                ' The text is copied to a local first, so the thread works with the path as it was
                ' at click time.
                Dim path As String = DirectoryButtonEdit.Text
                Callback.RunMethod(New Threading.Thread(Sub() DIOTBAL.LoadFiles(path)))
            Else
                MessageBox.Show(String.Format("Introduzca un directorio valido"))
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ImportBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportBarButtonItem.ItemClick
        Try
            ' Importing needs a loaded, non-empty table; the background import gets the same
            ' DtFiles table whose Status cells "UPDATEROW" later rewrites.
            If DtFiles IsNot Nothing AndAlso DtFiles.Rows.Count > 0 Then
                Callback.RunMethod(New Threading.Thread(Sub()
                                                            DIOTBAL.ImportFiles(DtFiles)
                                                        End Sub))
            Else
                MessageBox.Show("Debe cargar un archivo valido")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("ImportBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DirectoryButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles DirectoryButtonEdit.ButtonClick
        DirectoryButtonEdit.Text = CLS_Directory.SelectPath
    End Sub

    Private Sub ShowRepositoryItemButtonEdit_Click(sender As Object, e As EventArgs) Handles ShowRepositoryItemButtonEdit.Click
        Try
            Dim row As DataRow = FilesGridView.GetFocusedDataRow
            ' The focused row's FilePath and Type columns choose the file to preview. If no data
            ' row is focused, row is Nothing and the Catch reports the error.
            Dim dt As DataTable = DIOTBAL.LoadDataFiles(CStr(row.Item("FilePath")), CStr(row.Item("Type")), -1)
            ' A Nothing result shows no dialog.
            If dt IsNot Nothing Then
                Dim frm = New PreviewGlosa(dt)
                XtraDialog.Show(frm, "Resultados", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("ShowRepositoryItemButtonEdit_Click: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            ' Each case matches a step name sent by the business layer; any other name is ignored.
            Select Case e.Response.StepCustom
                Case "LOAD"
                    Me.Cursor = Cursors.WaitCursor
                    bEnableEvents = False

                Case "SHOWSPLASH"
                    If Not Splash.Visible Then
                        Splash.Show()
                    End If
                    Splash.SetCaption(e.Response.MssgGral)
                    Splash.SetDescription(e.Response.MssgDet)

                ' Restores the cursor and the Load button but leaves Import as it was, then shows
                ' the error text.
                Case "ERROR"
                    If Splash.Visible Then
                        Splash.Hide()
                    End If
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                    LoadBarButtonItem.Enabled = True
                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case "UPDATEROW"
                    ' IntValue is a zero-based index into DtFiles. For example, 3 writes MssgGral
                    ' into the fourth row's Status and focuses that row. Both buttons stay
                    ' disabled while rows are being updated.
                    DtFiles.Rows(e.Response.IntValue).Item("Status") = e.Response.MssgGral
                    FilesGridControl.DataSource = DtFiles
                    FilesGridControl.RefreshDataSource()
                    FilesGridView.FocusedRowHandle = FilesGridView.GetRowHandle(e.Response.IntValue)
                    LoadBarButtonItem.Enabled = False
                    ImportBarButtonItem.Enabled = False
                Case "UPDATEFILES"
                    ' Replaces the current table, groups the grid by Directorio and clears sorting
                    ' on No. Import is enabled only when the new table has rows.
                    DtFiles = e.Response.TableValue
                    FilesGridControl.DataSource = e.Response.TableValue
                    FilesGridView.BestFitColumns()
                    FilesGridView.Columns.Item("Directorio").Group()
                    FilesGridView.Columns.Item("No").SortOrder = DevExpress.Data.ColumnSortOrder.None
                    If e.Response.TableValue IsNot Nothing AndAlso e.Response.TableValue.Rows.Count > 0 Then
                        ImportBarButtonItem.Enabled = True
                    End If
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                ' Hides the splash, restores Load and leaves Import disabled, so files must be
                ' loaded again before the next import. A message appears only when MssgGral is not
                ' empty.
                Case "FINISHED"
                    If Splash.Visible Then
                        Splash.Hide()
                    End If
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                    LoadBarButtonItem.Enabled = True
                    ImportBarButtonItem.Enabled = True
                    ImportBarButtonItem.Enabled = False
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then
                        MessageBox.Show(e.Response.MssgGral, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DirectoryButtonEdit_EditValueChanged(sender As Object, e As EventArgs) Handles DirectoryButtonEdit.EditValueChanged

    End Sub


End Class
End Namespace
