' Handles the import form's ribbon commands that act on the checked grid rows, plus the grid
' view's display events. The three download handlers share one pattern. Each takes the
' bEnableEvents guard, asks for a folder and loops over TempGridCheckMarkSelection. It writes one
' file per checked gMaestra row, named by GetMaestraOutputFileName with
' CurrentSettings.OutputNameFormat, and restores the guard and cursor in Finally. CurrentSettings
' supplies the business-layer objects and report names those downloads call, so it has to be set
' before any download runs. The other handlers toggle view features, export to Excel, format
' currency, fill tax columns from dtFacturasImpuestos, colour cancelled rows and persist the
' layout.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports System.IO
Imports System.Globalization
Imports System.Text.RegularExpressions

Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars
Imports DevExpress.Skins
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Blending
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils.Menu
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
Partial Public Class ZalrevikImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Bundles the output naming format, the report names and the business-layer objects the
    ''' download handlers use. Because it is a Structure reached through a property, a single field
    ''' cannot be assigned through CurrentSettings; the whole value must be replaced.
    ''' </summary>
    Public Structure GeneralSettings
        Public OutputNameFormat As String
        Public ReportNamegComprobante As String
        Public ReportNamegRecibos As String
        Public SatelliteName As String
        Public IdEspirit As String
        Public TipoMigracion As Integer
        Public ImportEspirit As Boolean
        Public ShowTaxes As Boolean
        Public ShowTaxesDetail As Boolean
        Public ShowTaxesSum As Boolean

        Public GruposBAL As Core.BusinessLayer.CLS_GruposComprobantesBAL
        Public GruposNombresBAL As Core.BusinessLayer.CLS_GruposNombresBAL
        Public m_gMaestraBAL As Core.BusinessLayer.CLS_gMaestraBAL
        Public AgrupacionesBAL As Core.BusinessLayer.CLS_AgrupacionesBAL
        Public ComprobanteBAL As Core.BusinessLayer.CLS_gComprobanteBAL
        Public ReciboBAL As Core.BusinessLayer.CLS_ReciboBAL

        Public FieldsMaestra As Core.EntityObjects.CLS_gMaestraInfo.FieldNames
    End Structure

    Public Structure OrigenStruct
        Public Nombre As String
        Public Consultado As Boolean
    End Structure

    ''' <summary>
    ''' Read on every download; the XML, PDF and acknowledgment handlers all take m_gMaestraBAL and
    ''' OutputNameFormat from here to build file names.
    ''' </summary>
    Public Property CurrentSettings As GeneralSettings

    ''' <summary>
    ''' Writes the generic XML of each checked row into a chosen folder. One failing row does not
    ''' stop the rest, and every row that fails replaces MensajeError, so only the last failure is
    ''' reported after the loop.
    ''' </summary>
    Private Sub DownloadXMLBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DownloadXMLBarButtonItem.ItemClick
        ' bEnableEvents blocks re-entry while the export runs; it is restored in Finally, so an
        ' exception cannot leave the buttons disabled.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Dim MensajeError As String = ""
                If Me.TempGridCheckMarkSelection IsNot Nothing Then
                    If Me.TempGridCheckMarkSelection.SelectedCount > 0 Then
                        ' Unlike the other two downloads, this handler shows the wait form before
                        ' the folder dialog opens.
                        If Not Me.SplashScreenManager1.IsSplashFormVisible Then
                            Me.SplashScreenManager1.ShowWaitForm()
                        End If
                        Me.SplashScreenManager1.SetWaitFormDescription("Iniciando la exportacion...")

                        Dim dirName As String = ""
                        Dim selectFolder As New FolderBrowserDialog

                        ' When the configured license serial equals this specific value, the
                        ' dialog is rooted at the user profile; otherwise the dialog's default
                        ' root is used.
                        If LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial = "LICENSE-SERIAL-PLACEHOLDER" Then selectFolder.RootFolder = Environment.SpecialFolder.UserProfile
                        selectFolder.ShowDialog()
                        dirName = selectFolder.SelectedPath

                        ' Cancelling the dialog leaves SelectedPath empty, so nothing is written
                        ' and no message appears; the Finally still clears the selection.
                        If Not String.IsNullOrEmpty(dirName) Then
                            For index As Integer = 0 To Me.TempGridCheckMarkSelection.SelectedCount - 1
                                Dim MaestraInfo As Core.EntityObjects.CLS_gMaestraInfo = TryCast(Me.TempGridCheckMarkSelection.GetSelectedRow(index), Core.EntityObjects.CLS_gMaestraInfo)
                                If MaestraInfo IsNot Nothing Then
                                    Try
                                        Me.SplashScreenManager1.SetWaitFormCaption(String.Format("Exportando [{0} de {1}]", index + 1, Me.TempGridCheckMarkSelection.SelectedCount))
                                        Me.SplashScreenManager1.SetWaitFormDescription(String.Format("Exportando [{0}] ...", MaestraInfo.uuid))
                                        ' An exception here or while writing is caught per row
                                        ' below and turned into the "no XML" message.
                                        Dim XMLFile As String = CurrentSettings.m_gMaestraBAL.GetGenericXML(MaestraInfo.uuid)
                                        ' Strips whitespace between tags, e.g. "<a>\n  <b/>"
                                        ' becomes "<a><b/>", so the file is written without
                                        ' indentation.
                                        XMLFile = Regex.Replace(XMLFile, ">\s+<", "><")
                                        ' StreamWriter on a path creates or overwrites the file,
                                        ' so two rows that resolve to the same output name leave
                                        ' only the later one.
                                        Using fullStream As StreamWriter = New StreamWriter(IO.Path.Combine(dirName, String.Format("{0}.xml", CurrentSettings.m_gMaestraBAL.GetMaestraOutputFileName(MaestraInfo, CurrentSettings.OutputNameFormat))))
                                            fullStream.Write(XMLFile)
                                            fullStream.Close()
                                        End Using
                                    Catch ex As Exception
                                        MensajeError = String.Format("La factura con UUID [{0}] no contiene XML. Algunas veces el SAT no devuelve el XML de las facturas. Favor de revisar en el portal de contribuyente del SAT. {1} {2}", MaestraInfo.uuid, ex.Message, ex.StackTrace)
                                    End Try
                                End If
                            Next
                            ' Raising the collected message sends it to the outer Catch, which
                            ' shows it; the success message appears only when no row failed.
                            If Not String.IsNullOrEmpty(MensajeError) Then
                                Throw New Exception(MensajeError)
                            Else
                                If Me.SplashScreenManager1.IsSplashFormVisible Then Me.SplashScreenManager1.CloseWaitForm()
                                MessageBox.Show("Archivos descargados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' Clearing the check marks after every attempt, successful or not, means the user
                ' must reselect rows before the next download.
                If TempGridCheckMarkSelection IsNot Nothing Then TempGridCheckMarkSelection.ClearSelection()
                If Me.SplashScreenManager1.IsSplashFormVisible Then Me.SplashScreenManager1.CloseWaitForm()
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Writes one PDF per checked row. It copies a stored PDF attachment when the row has one;
    ''' otherwise it renders a Crystal report by the row's ID. There is no per-row catch, so the
    ''' first failure ends the loop and is shown with its stack trace.
    ''' </summary>
    Private Sub DownloadPDFBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadPDFBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor.Current = Cursors.WaitCursor
            Try
                Dim MensajeError As String = ""
                If Me.TempGridCheckMarkSelection IsNot Nothing Then
                    If Me.TempGridCheckMarkSelection.SelectedCount > 0 Then
                        Dim dirName As String = ""
                        Dim selectFolder As New FolderBrowserDialog
                        selectFolder.ShowDialog()
                        dirName = selectFolder.SelectedPath

                        ' The wait form is shown only after a folder was chosen, and only when it
                        ' is not already visible.
                        If Not String.IsNullOrEmpty(dirName) Then
                            If Not Me.SplashScreenManager1.IsSplashFormVisible Then
                                Me.SplashScreenManager1.ShowWaitForm()
                                Me.SplashScreenManager1.SetWaitFormCaption("Exportando PDF")
                                Me.SplashScreenManager1.SetWaitFormDescription("...")
                            End If

                            ' Both report templates are loaded once, before the loop, and reused
                            ' for every row; the Finally below closes them even if a row fails.
                            Dim ReportBAL As New CLS_ReportBAL
                            Dim ReportInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo = ReportBAL.GetReport(CurrentSettings.ReportNamegComprobante)
                            Dim ReportInfoNomina As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo = ReportBAL.GetReport(CurrentSettings.ReportNamegRecibos)

                            ' Template files are resolved under the RPT folder of the current
                            ' working directory from each report's Id, so changing the working
                            ' directory changes which templates load.
                            Dim RPTFileNomina As String = ReportBAL.GetRPTFilePath(IO.Path.Combine(Environment.CurrentDirectory, "RPT"), ReportInfoNomina.Id)
                            Dim RPTFile As String = ReportBAL.GetRPTFilePath(IO.Path.Combine(Environment.CurrentDirectory, "RPT"), ReportInfo.Id)

                            Dim GeneralReportNomina As CrystalDecisions.CrystalReports.Engine.ReportDocument = LORVAVEX.MINETRA.WinForms.eBook.CLS_Report.LoadRPT(RPTFileNomina, Nothing)
                            Dim GeneralReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = LORVAVEX.MINETRA.WinForms.eBook.CLS_Report.LoadRPT(RPTFile, Nothing)

                            ' The same size is passed to BuildAndInsertQRCode and DeleteQRCode, so
                            ' a row's QR entry is created and removed with matching arguments.
                            Dim QRSize As Integer = 98
                            Try
                                For index As Integer = 0 To Me.TempGridCheckMarkSelection.SelectedCount - 1
                                    Me.SplashScreenManager1.SetWaitFormDescription(String.Format("{0} de {1}", index + 1, Me.TempGridCheckMarkSelection.SelectedCount))
                                    Dim MaestraInfo As Core.EntityObjects.CLS_gMaestraInfo = TryCast(Me.TempGridCheckMarkSelection.GetSelectedRow(index), Core.EntityObjects.CLS_gMaestraInfo)
                                    Dim PDFFileName As String = String.Format("{0}.PDF", CurrentSettings.m_gMaestraBAL.GetMaestraOutputFileName(MaestraInfo, CurrentSettings.OutputNameFormat))
                                    Dim FullPDFPath As String = IO.Path.Combine(dirName, PDFFileName)

                                    Dim QRCodeBAL As New Core.BusinessLayer.CLS_QRCodeBAL

                                    Dim ComprobantesInfo As New Core.EntityObjects.CLS_gComprobanteInfo
                                    ' When no comprobante exists for the row, no QR code is built,
                                    ' but the export and the DeleteQRCode call still run.
                                    ComprobantesInfo = CurrentSettings.ComprobanteBAL.GetEntityObject(MaestraInfo.ID)
                                    If (ComprobantesInfo IsNot Nothing) Then
                                        ' Inserted before the PDF is produced and removed in the
                                        ' inner Finally, so each row's QR entry lasts only for its
                                        ' own export.
                                        QRCodeBAL.BuildAndInsertQRCode(QRSize, MaestraInfo.ID, MaestraInfo.Total, MaestraInfo.TipoDeCambio, MaestraInfo.VersionCFDI, ComprobantesInfo.SelloCFD, MaestraInfo.RFCEmisor, MaestraInfo.RFCReceptor, MaestraInfo.uuid, 2)
                                    End If
                                    Try

                                        ' La generación local del PDF se omite siempre que el comprobante ya
                                        ' cuente con su propio PDF.
                                        If (MaestraInfo.IdPDF > 0) Then
                                            ' A positive IdPDF means a PDF is already stored; its
                                            ' bytes are written as they are and no report is
                                            ' rendered.
                                            Dim FileAttachInfo As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo
                                            FileAttachInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_FileAttach().GetFileAttach(MaestraInfo.IdPDF, True)

                                            ' An attachment that is missing or has Id 0 writes
                                            ' nothing and logs nothing, and the row still counts
                                            ' as downloaded.
                                            If (FileAttachInfo IsNot Nothing) AndAlso (FileAttachInfo.Id > 0) Then
                                                LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(FullPDFPath, FileAttachInfo.FileData)
                                                ' The log entry names the file as Serie and Folio
                                                ' concatenated with ".xml", even though a PDF was
                                                ' written.
                                                Core.BusinessLayer.CLS_BitacoraBAL.PushBitacora("Descargas de PDF", String.Format("{0}{1}.xml", MaestraInfo.Serie, MaestraInfo.Folio), "", 0, "Descarga OK", MaestraInfo.TipoComprobante, "")
                                            End If
                                        Else
                                            Dim GeneralReportFinal As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing
                                            ' Rows whose trimmed Origen exactly equals "Recibos de
                                            ' Nómina" use the payroll template; any other value,
                                            ' including different casing, uses the general
                                            ' comprobante template.
                                            If (String.Equals(MaestraInfo.Origen.Trim(), "Recibos de Nómina".Trim())) Then
                                                GeneralReportFinal = GeneralReportNomina
                                            Else
                                                GeneralReportFinal = GeneralReport
                                            End If
                                            ' The shared template gets this row's ID before every
                                            ' export, so each PDF is rendered for one gMaestra row
                                            ' only.
                                            GeneralReportFinal.SetParameterValue("@gMaestraIds", MaestraInfo.ID.ToString())
                                            GeneralReportFinal.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, FullPDFPath)
                                        End If

                                    Finally
                                        ' Runs even when the export throws, so a failed row does
                                        ' not leave its QR entry behind.
                                        QRCodeBAL.DeleteQRCode(QRSize, MaestraInfo.ID)
                                    End Try
                                Next
                            Finally
                                ' Releases both report documents after the loop ends, whether
                                ' normally or through an exception.
                                GeneralReportNomina.Close()
                                GeneralReportNomina.Dispose()
                                GeneralReportNomina = Nothing

                                GeneralReport.Close()
                                GeneralReport.Dispose()
                                GeneralReport = Nothing
                            End Try

                            If Me.SplashScreenManager1.IsSplashFormVisible Then
                                Me.SplashScreenManager1.CloseWaitForm()
                            End If
                            If Not String.IsNullOrEmpty(MensajeError) Then
                                Throw New Exception(MensajeError)
                            Else
                                MessageBox.Show("Archivos descargados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Every error, including folder or template problems, is shown here with its stack
                ' trace, followed by the Finally cleanup.
                MessageBox.Show(ex.Message + vbLf + ex.StackTrace, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                If Me.TempGridCheckMarkSelection IsNot Nothing Then Me.TempGridCheckMarkSelection.ClearSelection()
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                If Me.SplashScreenManager1.IsSplashFormVisible Then Me.SplashScreenManager1.CloseWaitForm()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes each checked row's cancellation acknowledgment as an XML file, using the same naming
    ''' scheme as the XML download. Identical output names therefore overwrite each other in the
    ''' same folder. This handler shows no wait form and leaves the selection checked afterwards.
    ''' </summary>
    Private Sub DownloadAcknowledgmentBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadAcknowledgmentBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Dim MensajeError As String = ""
                If Me.TempGridCheckMarkSelection IsNot Nothing Then
                    If Me.TempGridCheckMarkSelection.SelectedCount > 0 Then
                        Dim dirName As String = ""
                        Dim selectFolder As New FolderBrowserDialog
                        selectFolder.ShowDialog()
                        dirName = selectFolder.SelectedPath

                        If Not String.IsNullOrEmpty(dirName) Then
                            For index As Integer = 0 To Me.TempGridCheckMarkSelection.SelectedCount - 1
                                Dim MaestraInfo As Core.EntityObjects.CLS_gMaestraInfo = TryCast(Me.TempGridCheckMarkSelection.GetSelectedRow(index), Core.EntityObjects.CLS_gMaestraInfo)
                                If MaestraInfo IsNot Nothing Then
                                    Try
                                        ' The acknowledgment is copied into the row's XML
                                        ' property, which changes the in-memory row object bound
                                        ' to the grid.
                                        MaestraInfo.XML = MaestraInfo.AcuseCancelado

                                        Dim xDocument As New Xml.XmlDocument
                                        ' A row without an acknowledgment makes Trim throw on
                                        ' Nothing; the per-row catch turns that into the "no Acuse
                                        ' de Cancelación" message.
                                        Dim XMLFile As String = MaestraInfo.XML.Trim()
                                        XMLFile = Regex.Replace(XMLFile, ">\s+<", "><")
                                        Using FullStream As StreamWriter = New StreamWriter(IO.Path.Combine(dirName, String.Format("{0}.xml", CurrentSettings.m_gMaestraBAL.GetMaestraOutputFileName(MaestraInfo, CurrentSettings.OutputNameFormat))))
                                            FullStream.Write(XMLFile)
                                            FullStream.Close()
                                        End Using
                                        Core.BusinessLayer.CLS_BitacoraBAL.PushBitacora("Descargas de XML", String.Format("{0}-{1}.xml", MaestraInfo.Serie, MaestraInfo.Folio), "", 0, "Descarga OK", MaestraInfo.Origen, "")
                                    Catch ex As Exception
                                        ' Each failing row overwrites this message, so only the
                                        ' last failure is reported once the loop ends.
                                        MensajeError = String.Format("La factura con UUID [{0}] no contiene Acuse de Cancelación. {1}", MaestraInfo.uuid, ex.Message)
                                    End Try
                                End If
                            Next
                            If Not String.IsNullOrEmpty(MensajeError) Then
                                Throw New Exception(MensajeError)
                            Else
                                MessageBox.Show("Archivos descargados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Expands every group row of the main view.
    ''' </summary>
    Private Sub ExpandBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles ExpandBarButtonItem.ItemClick
        Me.ImportGrid1View.ExpandAllGroups()
    End Sub

    ''' <summary>
    ''' Collapses every group row of the main view.
    ''' </summary>
    Private Sub CollapseBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles CollapseBarButtonItem.ItemClick
        Me.ImportGrid1View.CollapseAllGroups()
    End Sub

    Private Sub FilterBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles FilterBarButtonItem.ItemClick
        ' Each click flips the auto-filter row between shown and hidden.
        Me.ImportGrid1View.OptionsView.ShowAutoFilterRow = Not Me.ImportGrid1View.OptionsView.ShowAutoFilterRow
    End Sub

    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        ' Acts as a toggle for the find panel based on its current visibility.
        If Me.ImportGrid1View.IsFindPanelVisible Then
            Me.ImportGrid1View.HideFindPanel()
        Else
            Me.ImportGrid1View.ShowFindPanel()
        End If
    End Sub

    ''' <summary>
    ''' Exports to Excel with the "Cancelado" column forced visible. The view's layout is saved to
    ''' memory first and restored afterwards, so any column changes made for the export do not
    ''' persist.
    ''' </summary>
    Private Sub ExportToExcelBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ExportToExcelBarButtonItem.ItemClick
        Dim stream As System.IO.Stream = New System.IO.MemoryStream()

        Try
            ' The layout snapshot must be taken before any column is changed; the stream is
            ' rewound so RestoreLayoutFromStream can read it from the start.
            Me.ImportGrid1View.SaveLayoutToStream(stream)
            stream.Seek(0, System.IO.SeekOrigin.Begin)

            Dim Visible As Boolean = Me.ImportGrid1View.Columns("Cancelado").Visible

            ' The column visibility is remembered first, so only a column that was hidden gets
            ' shown and then hidden again.
            If Not Visible Then IsCancelledGridColumn.Visible = True

            LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Me.ImportGrid2Control1)

            If Not Visible Then IsCancelledGridColumn.Visible = False
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            'Restauramos la vista del grid
            Me.ImportGrid1View.RestoreLayoutFromStream(stream)
            ' The stream was left at position 0 by the earlier seek and is released right after
            ' the restore.
            stream.Seek(0, System.IO.SeekOrigin.Begin)
            stream.Dispose()
        End Try
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        ' Opens the print preview of the view as it currently looks, including grouping and
        ' filters.
        Me.ImportGrid1View.ShowPrintPreview()
    End Sub


    ''' <summary>
    ''' Shows the Total, Subtotal, Iva and Descuento columns as en-US currency with two decimals.
    ''' Pattern 9 gives negatives as "-$ n": -1234.5 displays as "-$ 1,234.50" and 1234.5 as
    ''' "$1,234.50". The value is formatted for every column, but only these four fields use it.
    ''' </summary>
    Private Sub ImportGrid1View_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles ImportGrid1View.CustomColumnDisplayText
        Dim NumberFormat As NumberFormatInfo = CType(CultureInfo.CreateSpecificCulture("en-US").NumberFormat.Clone(), NumberFormatInfo)
        ' The culture's NumberFormat is cloned first, because changing it directly would throw on
        ' a read-only instance.
        NumberFormat.CurrencyNegativePattern = 9

        Dim Total As String = String.Format(NumberFormat, "{0:c2}", e.Value)

        If e.Column.FieldName = "Total" OrElse e.Column.FieldName = "Subtotal" OrElse e.Column.FieldName = "Iva" OrElse e.Column.FieldName = "Descuento" Then
            e.DisplayText = Total
        End If

    End Sub


    ''' <summary>
    ''' Fills the tax columns listed in columnasNuevas on read requests only. Each cell looks up
    ''' dtFacturasImpuestos by the row's ID and the column's field name. For ID 5 and column "IVA",
    ''' the filter is "ID=5 AND IMP='IVA'".
    ''' </summary>
    Private Sub ImportGrid1View_CustomUnboundColumnData(sender As Object, e As CustomColumnDataEventArgs) Handles ImportGrid1View.CustomUnboundColumnData
        If columnasNuevas.Contains(e.Column.FieldName) Then
            If e.IsGetData Then
                Dim MaestraInfo As Core.EntityObjects.CLS_gMaestraInfo = CType(e.Row, Core.EntityObjects.CLS_gMaestraInfo)
                If MaestraInfo IsNot Nothing Then
                    If dtFacturasImpuestos IsNot Nothing AndAlso dtFacturasImpuestos.Rows.Count > 0 Then
                        ' Without a matching row the cell keeps no value; when several rows match,
                        ' only the first IMPORTE is used.
                        Dim Rows() As Data.DataRow = dtFacturasImpuestos.Select(String.Format("ID={0} AND IMP='{1}'", MaestraInfo.ID, e.Column.FieldName.Trim()))
                        If Rows.Length > 0 Then
                            ' IMPORTE goes through its string form before conversion, so a DBNull
                            ' or non-numeric value throws here.
                            Dim Importe As Double = Convert.ToDouble(Rows(0)("IMPORTE").ToString())
                            e.Value = ToCurrency(Importe, MaestraInfo)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints rows whose "Cancelado" cell is true with a salmon-to-seashell background.
    ''' </summary>
    Private Sub ImportGrid1View_RowStyle(sender As Object, e As RowStyleEventArgs) Handles ImportGrid1View.RowStyle
        ' Only data rows are styled; group rows and other special rows have negative handles in
        ' DevExpress grids and are skipped.
        If e.RowHandle >= 0 Then
            If Convert.ToBoolean(Me.ImportGrid1View.GetRowCellValue(e.RowHandle, Me.ImportGrid1View.Columns("Cancelado"))) Then
                e.Appearance.BackColor = System.Drawing.Color.Salmon
                e.Appearance.BackColor2 = System.Drawing.Color.SeaShell
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the view's layout every time it changes, under the name GetNameLayout derives from
    ''' OrigenSeleccionado, so each origin keeps its own layout.
    ''' </summary>
    Private Sub ImportGrid1View_Layout(sender As Object, e As EventArgs) Handles ImportGrid1View.Layout
        Try
            Dim xtraGridControl As New LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_xtraGridControl
            ' Any error while saving is swallowed, so a layout that cannot be persisted never
            ' interrupts grid interaction.
            xtraGridControl.SaveDevexpressLayout(GetNameLayout(OrigenSeleccionado), Me.ImportGrid1View)
        Catch
        End Try
    End Sub
End Class
End Namespace
