' Lists receipt groups for a chosen month and year in a grid and acts on the rows the user checks.
' A search loads a DataTable from CLS_GruposComprobantesBAL into GridControl1, expands its groups
' and, the first time data is present, attaches a check-mark selection helper. That helper,
' TempGridCheckMarksSelection, is the shared state that the XML, PDF, format, rename and removal
' actions read. Before the first successful search it is Nothing, so those actions show a message
' instead of acting. Delete, rename and removal all end by reloading the grid with the month and
' year still shown in the editors.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.CollectionObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports System.IO

Public Class GroupsListForm
    Inherits WinForms.eBookGeneralRibbonForm


#Region "   Private Properties  "
   
#End Region

#Region "   Private Methods     "

#Region "       Form Methods    "

    ''' <summary>
    ''' Sets the default period to today. The month combo index is zero-based, so in March Now.Month
    ''' is 3 and index 2 is selected.
    ''' </summary>
    Private Sub GroupsListForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Me.Name
            AnioSpinEdit.EditValue = Now.Year
            MonthComboBoxEdit.SelectedIndex = Now.Month - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        GridControl1.ShowPrintPreview()
    End Sub

    Private Sub Export2ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Export2ExcelBarButtonItem.ItemClick
        CLS_Excel.ExportAndOpenExcelFile(GridControl1)
    End Sub

    ''' <summary>
    ''' One ribbon button both shows and hides the grid's find panel, depending on whether it is
    ''' visible now.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If GridView1.IsFindPanelVisible Then
            GridView1.HideFindPanel()
        Else
            GridView1.ShowFindPanel()
        End If
    End Sub

#End Region

#Region "       Forms           "
    ''' <summary>
    ''' Loads the groups for the selected period. Validation failures move focus to the empty editor
    ''' and then throw, so the Catch shows the message.
    ''' </summary>
    Private Sub SearchSimpleButton_Click(sender As Object, e As EventArgs) Handles SearchSimpleButton.Click
        Dim xGrouBAL As CLS_GruposComprobantesBAL
        Try

            If String.IsNullOrEmpty((AnioSpinEdit.EditValue.ToString)) Then
                AnioSpinEdit.Focus()
                Throw New Exception("Debe establecer un año")
            End If
            If String.IsNullOrEmpty(MonthComboBoxEdit.SelectedItem) Then
                MonthComboBoxEdit.Focus()
                Throw New Exception("Debe estblecer un mes")
            End If

            xGrouBAL = New CLS_GruposComprobantesBAL

            ' The selected month item and the raw year value are passed straight to the business
            ' layer.
            GridControl1.DataSource = xGrouBAL.GetGruposInfoDt(MonthComboBoxEdit.SelectedItem, AnioSpinEdit.EditValue)

            GridView1.ExpandAllGroups()

            ' This check runs only after ExpandAllGroups, and only a Nothing result counts as
            ' empty.
            If GridControl1.DataSource Is Nothing Then
                MessageBox.Show("No hay Grupos almacenados en este periodo.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            Else

                ' The helper is bound to GridView1 rather than to a data source, so it is created
                ' once and kept across later searches that replace DataSource.
                If TempGridCheckMarksSelection Is Nothing Then
                    TempGridCheckMarksSelection = New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(GridView1)
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused row, not the checked rows. AndAlso short-circuits, so the confirmation
    ''' appears only when a focused row has an Id greater than zero.
    ''' </summary>
    Private Sub DeleteRepositoryItemButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles DeleteRepositoryItemButtonEdit.ButtonClick
        Dim xGrouBAL As CLS_GruposComprobantesBAL

        If GridView1.GetFocusedRow IsNot Nothing AndAlso GridView1.GetFocusedRowCellValue(IdGridColumn) > 0 AndAlso MessageBox.Show("¿Confirma que desea eliminar el registro seleccionado?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            xGrouBAL = New CLS_GruposComprobantesBAL
            ' The single-argument Delete receives the group Id, unlike the two-argument call used
            ' to remove receipts from a group.
            xGrouBAL.Delete(GridView1.GetFocusedRowCellValue(IdGridColumn))
            GridControl1.DataSource = xGrouBAL.GetGruposInfoDt(MonthComboBoxEdit.SelectedItem, AnioSpinEdit.EditValue)

            GridView1.ExpandAllGroups()
        End If
    End Sub

    ''' <summary>
    ''' Needs exactly one checked row. Two or more checked rows get the same message as none.
    ''' </summary>
    Private Sub VerxmlBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerxmlBarButtonItem.ItemClick
        If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount = 1 Then
            Dim gridRowResult As DataRowView = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)
            Dim gMaestraBAL As CLS_gMaestraBAL = New CLS_gMaestraBAL
            Dim xID As Integer = gridRowResult("gMaestraId")

            ' The Using block disposes the viewer once its modal dialog closes.
            Using xForm As New XmlViewForm
                xForm.gMaestraInfo = gMaestraBAL.GetEntityObjects(xID)
                xForm.ShowDialog()
            End Using

        Else
            MessageBox.Show("Debe seleccionar un Comprobante para poder ver su XML.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub VerPDFBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerPDFBarButtonItem.ItemClick
        ' bEnableEvents guards against re-entry. It is cleared on entry and restored in Finally,
        ' so clicks during the work are ignored and the flag comes back even after an exception.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount = 1 Then
                    Dim gridRowResult As DataRowView = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)
                    Dim gMaestraBAL As CLS_gMaestraBAL = New CLS_gMaestraBAL
                    Dim xID As Integer = gridRowResult("gMaestraId")

                    Dim xgMaestraInfo As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjects(xID)


                    ' An IdPDF of zero or less throws, and the Catch below shows the text as an
                    ' information message.
                    If xgMaestraInfo.IdPDF > 0 Then
                        Dim xFileAttachInfo As New CLS_FileAttachInfo
                        xFileAttachInfo = New CLS_FileAttach().GetFileAttach(xgMaestraInfo.IdPDF, True)

                        ' When the attachment is missing or has Id 0, nothing is shown and no
                        ' message appears.
                        If Not xFileAttachInfo Is Nothing AndAlso xFileAttachInfo.Id > 0 Then

                            ' The temp directory is created on demand, so writing the file never
                            ' depends on it already existing.
                            If Not Directory.Exists(gSystemConfig.TempDirectory) Then
                                Directory.CreateDirectory(gSystemConfig.TempDirectory)
                            End If

                            Dim xFilePath As String = String.Empty
                            xFilePath = System.IO.Path.Combine(gSystemConfig.TempDirectory, xFileAttachInfo.FileName)
                            LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(xFilePath, xFileAttachInfo.FileData)
                            ' WaitForExit blocks the UI thread until the started process ends, and
                            ' only then is the temp file deleted. A failed delete is ignored. When
                            ' Start returns False the file stays in the temp directory.
                            Using xProcess = New Process
                                xProcess.StartInfo.FileName = xFilePath
                                If xProcess.Start() Then
                                    xProcess.WaitForExit()
                                    Try
                                        File.Delete(xFilePath)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End Using


                        End If
                    Else
                        Throw New Exception("No tiene un pdf adjunto")
                    End If

                Else
                    MessageBox.Show("Debe seleccionar un Comprobante para poder ver su PDF.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds one report for every checked row, while the first checked row alone decides the
    ''' report and the layout.
    ''' </summary>
    Private Sub VerFormatoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerFormatoBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                    Dim gMaestraBAL As CLS_gMaestraBAL = New CLS_gMaestraBAL
                    Dim xID As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("gMaestraId")
                    Dim gmaestraInfo As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjects(xID)

                    Dim xFileAttachInfo As CLS_FileAttachInfo = New CLS_FileAttach().GetFileAttach("ZalrevikRPT", gmaestraInfo.AgrupacionId, False)

                    Dim biApp As CLS_ReportBAL = New CLS_ReportBAL()
                    Dim report As CLS_ReportInfo
                    ' String.Compare here is exact and case-sensitive, so only an Origen of
                    ' exactly "Recibos de Nómina" selects GetRecibos.
                    If String.Compare(gmaestraInfo.Origen, "Recibos de Nómina") = 0 Then
                        report = biApp.GetReport("GetRecibos")
                    Else
                        report = biApp.GetReport("GetComprobantes")
                    End If
                  

                    Dim alParameters As New ArrayList()
                    Dim xParameters As String = String.Empty
                    ' Joins the loaded records' IDs into one comma-separated string. For example,
                    ' checked records with IDs 5, 9 and 12 give "5,9,12". This costs one
                    ' GetEntityObjects call per row.
                    For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim xID2 As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("gMaestraId")
                        Dim xgMaestraInfo2 As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjects(xID2)
                        If String.IsNullOrEmpty(xParameters) Then
                            xParameters = xgMaestraInfo2.ID.ToString
                        Else
                            xParameters = String.Format("{0},{1}", xParameters, xgMaestraInfo2.ID.ToString)
                        End If
                    Next
                    
                    ' The whole list goes in as a single ArrayList element, not one element per
                    ' ID.
                    alParameters.Add(xParameters)
                    Dim biReportViewer As CLS_Report = New CLS_Report()

                    ' The layout stored under "ZalrevikRPT" is used when one exists for the
                    ' receipt's AgrupacionId. Otherwise the report's own layout is used.
                    If Not xFileAttachInfo Is Nothing AndAlso xFileAttachInfo.Id > 0 Then
                        biReportViewer.PerformReport(report.Id, alParameters, 0, xFileAttachInfo.Id)
                    Else
                        biReportViewer.PerformReport(report.Id, alParameters, 0)
                    End If

                Else
                    MessageBox.Show("Debe seleccionar un Comprobante para poder ver su Formato.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                ' The stack trace is appended to the message, unlike the other handlers.
                MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the name document of the first checked group. Any other checked rows are ignored.
    ''' </summary>
    Private Sub EditarNombreGrupoBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles EditarNombreGrupoBarButtonItem.ItemClick
        Dim bookBAL As CLS_Book
        Dim bookinfo As CLS_BookInfo

        Try

            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim idGrupo As Integer

                Dim gridRowResult As DataRowView = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)
                idGrupo = gridRowResult("idGrupo")

                bookBAL = New CLS_Book
                ' The "gGruposNombre" book's Id and the group Id open CompanyInfoForm on that
                ' single document, with deleting disabled.
                bookinfo = bookBAL.GetBook("gGruposNombre")


                Using xForm As New CompanyInfoForm
                    xForm.BookId = bookinfo.Id
                    xForm.DocumentNumber = idGrupo
                    xForm.OnlyOneDocument = True
                    With xForm
                        .DeleteDocumentBarButtonItem.Enabled = False
                    End With
                    xForm.ShowDialog(Me)
                End Using


                ' The grid reloads after the dialog closes, whether or not the name changed.
                Dim xGrouBAL As CLS_GruposComprobantesBAL = New CLS_GruposComprobantesBAL

                GridControl1.DataSource = xGrouBAL.GetGruposInfoDt(MonthComboBoxEdit.SelectedItem, AnioSpinEdit.EditValue)

                GridView1.ExpandAllGroups()
            Else
                MessageBox.Show("Debe seleccionar un Grupo para poder editar su nombre.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("EditarNombreGrupoBarButtonItem_ItemClick: " + ex.Message, "", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Removes each checked receipt from its group, using both its gMaestraID and its idGrupo.
    ''' </summary>
    Private Sub QuitarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles QuitarBarButtonItem.ItemClick
        Dim xGroupBAL As CLS_GruposComprobantesBAL

        Try

            If TempGridCheckMarksSelection Is Nothing OrElse TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Ninguna factura seleccionada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            xGroupBAL = New CLS_GruposComprobantesBAL

            For ro As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                ' The cell values are turned into strings and then implicitly converted to Integer
                ' on assignment.
                Dim gMaestraID As Integer = TempGridCheckMarksSelection.GetSelectedRow(ro)("gMaestraID").ToString
                Dim idGrupo As Integer = TempGridCheckMarksSelection.GetSelectedRow(ro)("idGrupo").ToString

                ' An exception stops the loop, and removals already done stay in effect.
                xGroupBAL.Delete(gMaestraID, idGrupo)
            Next

            MessageBox.Show("Los comprobantes seleccionados han sido excluidos del grupo correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Error en QuitarBarButtonItem_ItemClick: " + ex.Message)
        Finally
            ' Finally also runs after the Exit Sub above, so every path ends in a new search. That
            ' search rechecks the month and year and rebuilds the grid.
            SearchSimpleButton.PerformClick()
        End Try
    End Sub


#End Region

#End Region

End Class
