' Lists failed import records and lets the user discard them. Load builds an empty typed DataTable
' and binds it to the grid, Shown fills it from CLS_gImportFail_BAL().GetAll(), and the delete
' button removes selected records through the same business class before dropping them from the
' bound table. The SourceTable field is shared by all three paths, so CreateSourceTable must run
' before the other two touch it. The bEnableEvents flag is cleared while a delete runs and
' restored in its Finally block, so a second click during the operation is ignored.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer

Public Class xGDC360010

#Region "Variables"

    Private SourceTable As DataTable

#End Region

#Region "Eventos de Forma"

    Private Sub xGDC360010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.FormNameBarStaticItem.Caption = Me.Name
            CreateSourceTable()
        Catch ex As Exception
            MessageBox.Show($"xGDC360010_Load: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub xGDC360010_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The manager is created before the Try so both the Catch and the Finally can close and
        ' dispose it.
        Dim SplashScreenManager As New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WinForms.WaitForm1), False, True)
        Try
            SplashScreenManager.ShowWaitForm()
            SplashScreenManager.SetWaitFormCaption("Espere un momento")
            SplashScreenManager.SetWaitFormDescription("Cargando registros...")

            ' Clearing first keeps rows from an earlier load from being duplicated in the grid.
            SourceTable.Rows.Clear()

            Dim tblFails As DataTable = New CLS_gImportFail_BAL().GetAll()
            For Each row As DataRow In tblFails.Rows
                Dim rowSourceTable As DataRow = SourceTable.NewRow()
                rowSourceTable("Id") = row("NUM_DOC").ToString()
                rowSourceTable("UUID") = row("UUID").ToString()
                rowSourceTable("Folio") = row("Folio").ToString()
                rowSourceTable("Serie") = row("Serie").ToString()
                ' The stored message packs five fields separated by "|". For example, "A|B|C|D|E"
                ' yields RFC=A, Fecha=B, Origen=C, Tipo=D and Mensaje=E. Only the first five
                ' segments are read, so any extra segments are dropped.
                Dim faultStrings As String() = row("Mensaje").ToString().Split("|"c)

                ' With fewer than five segments, these five columns are left unset on the row, but
                ' the row is still added.
                If faultStrings.Length >= 5 Then
                    rowSourceTable("RFC") = faultStrings(0)
                    rowSourceTable("Fecha") = faultStrings(1)
                    rowSourceTable("Origen") = faultStrings(2)
                    rowSourceTable("Tipo") = faultStrings(3)
                    rowSourceTable("Mensaje") = faultStrings(4)
                End If
                SourceTable.Rows.Add(rowSourceTable)
            Next

            Me.FailsGridView.BestFitColumns()

        Catch ex As Exception
            ' On failure the partly filled list is emptied rather than shown incomplete.
            SourceTable.Rows.Clear()
            If SplashScreenManager.IsSplashFormVisible Then SplashScreenManager.CloseWaitForm()
            MessageBox.Show($"xGDC360010_Shown: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The IsSplashFormVisible check stops a second close when the Catch has already closed
            ' the wait form.
            If SplashScreenManager.IsSplashFormVisible Then SplashScreenManager.CloseWaitForm()
            SplashScreenManager.Dispose()
        End Try
    End Sub


#End Region

#Region "Eventos de botones"

    Private Sub EliminarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles EliminarBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Dim SplashScreenManager As New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WinForms.WaitForm1), False, True)
            Try
                Dim selectedList As New List(Of Integer)
                ' GetSelectedRows returns grid row handles. Group rows have no data row behind
                ' them, so they are skipped.
                For Each selectedRow As Integer In FailsGridView.GetSelectedRows()
                    If FailsGridView.IsGroupRow(selectedRow) Then Continue For
                    selectedList.Add(selectedRow)
                Next

                If selectedList.Count <= 0 Then
                    MessageBox.Show("No se ha seleccionado ningún registro.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' This Return, and the one after a declined confirmation, still pass through
                    ' the outer Finally, which restores bEnableEvents.
                    Return
                End If

                If MessageBox.Show("¿Descartar los errores seleccionados?", "Eliminar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Return

                SplashScreenManager.ShowWaitForm()
                SplashScreenManager.SetWaitFormCaption("Espere un momento")
                SplashScreenManager.SetWaitFormDescription("Borrando registros...")

                Dim bll As New CLS_gImportFail_BAL()
                Dim whereId As String = String.Empty

                Try
                    For Each i As Integer In selectedList
                        Dim rowView As DataRowView = CType(FailsGridView.GetRow(i), DataRowView)
                        Dim intId As Integer
                        ' Delete returns the affected-row count, and only a positive count marks
                        ' the record for removal from the grid.
                        intId = bll.Delete(CInt(rowView.Row("Id")), Nothing)
                        ' 0 Registros Afectados
                        ' > 0 Registros Afectados
                        If intId > 0 Then
                            If Not String.IsNullOrWhiteSpace(whereId) Then whereId &= ","
                            ' Builds a quoted, comma-separated list for a DataTable filter. For
                            ' example, deleted Ids 7 and 12 produce "'7','12'", which gives
                            ' Select("Id in ('7','12')").
                            whereId &= $"'{rowView.Row("Id")}'"
                        End If
                    Next
                Finally
                    ' This runs in a Finally so records already deleted in storage leave the grid
                    ' even if a later Delete throws partway through the list.
                    If Not String.IsNullOrWhiteSpace(whereId) Then
                        Dim whereRows As DataRow() = SourceTable.Select($"Id in ({whereId})")
                        If whereRows IsNot Nothing AndAlso whereRows.Length > 0 Then
                            For Each row As DataRow In whereRows
                                ' These rows were added without AcceptChanges, so they are in the
                                ' Added state and Delete removes them from the table outright.
                                row.Delete()
                            Next
                        End If
                    End If
                End Try

            Catch ex As Exception
                If SplashScreenManager.IsSplashFormVisible Then SplashScreenManager.CloseWaitForm()
                MessageBox.Show($"xGDC360010_Shown: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                If SplashScreenManager.IsSplashFormVisible Then SplashScreenManager.CloseWaitForm()
                SplashScreenManager.Dispose()
                bEnableEvents = True
            End Try
        End If
    End Sub

#End Region

#Region "Métodos"

    Private Sub CreateSourceTable()
        ' Disposing the previous table before replacing it lets the method be called again without
        ' leaving the old table undisposed.
        If SourceTable IsNot Nothing Then SourceTable.Dispose()
        SourceTable = New DataTable
        SourceTable.Columns.Add("Id", GetType(Integer))
        SourceTable.Columns.Add("Fecha", GetType(DateTime))
        SourceTable.Columns.Add("RFC", GetType(String))
        SourceTable.Columns.Add("Origen", GetType(String))
        SourceTable.Columns.Add("Tipo", GetType(String))
        SourceTable.Columns.Add("Folio", GetType(String))
        SourceTable.Columns.Add("Serie", GetType(String))
        SourceTable.Columns.Add("UUID", GetType(String))
        SourceTable.Columns.Add("Mensaje", GetType(String))
        ' Binding here means later row changes to SourceTable appear in FailsGridView directly,
        ' and the delete handler reads them back as DataRowView.
        Me.FailsGridControl.DataSource = SourceTable
    End Sub

#End Region

End Class
