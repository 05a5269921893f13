' Handles the DIOT form's ribbon and button clicks and holds the helpers that set up the form,
' load its configuration, build the DIOT table and export it. Click handlers check the invoice
' grid selection, then either open a modal dialog directly or hand a new thread to
' Callback.RunMethod. Background work reports progress by firing CLS_BackgroundResponseInfo steps
' (LOAD, SHOWSPLASH, FINISHED, ERROR) through that same Callback. LoadControls must run before the
' others because it creates Callback, Splash, DIOT_BAL and dtDiot. configInfo, filled by
' GetConfig, decides for each XML request whether the default-origin reader or the *AuditaNet BAL
' method is used.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO

Imports SpreadsheetGear

Imports DevExpress.XtraBars
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports LORVAVEX.PROCNASA.Controls
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.BusinessLayer

Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.Common.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Namespace DIOT
    Partial Public Class DiotForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Declarations"

#End Region

#Region "Events"

#Region "Buttons"

        ''' <summary>
        ''' Shows the XML of exactly one selected invoice in an XmlViewForm dialog; zero or several
        ''' selected rows get a message instead. Every failure, including the empty-XML exception
        ''' thrown below, lands in the Catch and is shown as an information message rather than
        ''' propagating.
        ''' </summary>
        Private Sub ShowXMLBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowXMLBarButtonItem.ItemClick
            Try
                ' GetSelectedRows returns grid row handles, so Seleccionado(0) is passed back to
                ' GetRowCellValue as a handle, not as a data source index.
                Dim Seleccionado As Integer() = FacturasGridView.GetSelectedRows
                If Seleccionado IsNot Nothing AndAlso Seleccionado.Length > 1 Then
                    MessageBox.Show("Debe seleccionar solo un registro para poder visualizarlo.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf Seleccionado IsNot Nothing AndAlso Seleccionado.Length = 1 Then
                    Dim UUID As String = FacturasGridView.GetRowCellValue(Seleccionado(0), "UUID").ToString
                    ' A UUID made only of spaces counts as missing, but the untrimmed value is
                    ' what gets passed to the XML readers.
                    If Not String.IsNullOrEmpty(UUID.Trim) Then
                        ' Using disposes the dialog once ShowDialog returns.
                        Using Detalle As New XmlViewForm
                            Dim gMaestraInfo As New CLS_gMaestraInfo
                            Dim gMaestraBAL As New CLS_gMaestraBAL

                            'Verificamos el origen del CFDI si es AuditaNet, lo obtenemos de su webservice 
                            If (configInfo.configGeneral.OriginCFDI = defaultOrigin) Then
                                ' When OriginCFDI equals defaultOrigin the XML is read through
                                ' gMaestraBAL; any other value goes to DIOT_BAL.getXMLAuditaNet,
                                ' which the existing comment describes as a web service.
                                gMaestraInfo.XML = gMaestraBAL.GetXML(UUID)
                            Else
                                gMaestraInfo.XML = DIOT_BAL.getXMLAuditaNet(UUID)
                            End If

                            ' The second test is a case-insensitive comparison of the trimmed XML
                            ' with an empty string, so whitespace-only XML is also rejected before
                            ' the dialog opens.
                            If String.IsNullOrEmpty(gMaestraInfo.XML) OrElse String.Compare(gMaestraInfo.XML.Trim(), String.Empty, True) = 0 Then
                                Throw New Exception("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT.")
                            End If

                            ' The dialog takes its content from gMaestraInfo, so this must be
                            ' assigned before ShowDialog.
                            Detalle.gMaestraInfo = gMaestraInfo
                            Detalle.ShowDialog()

                        End Using

                    Else
                        MessageBox.Show("No se encontró la factura a visualizar", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Else
                    MessageBox.Show("Debe seleccionar por lo menos un registro para poder visualizarlo.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' The four Include/Exclude handlers all call IsValid, with True for include and False for
        ''' exclude, inside a new thread passed to Callback.RunMethod.
        ''' </summary>
        Private Sub IncludeBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles IncludeBarButtonItem.ItemClick
            Callback.RunMethod(New Threading.Thread(Sub() IsValid(True)))
        End Sub

        Private Sub ExcludeBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcludeBarButtonItem.ItemClick
            Callback.RunMethod(New Threading.Thread(Sub() IsValid(False)))
        End Sub

        ''' <summary>
        ''' Same work as the ribbon Include item, for the simple button.
        ''' </summary>
        Private Sub IncludeSimpleButton_Click(sender As Object, e As EventArgs) Handles IncludeSimpleButton.Click
            Callback.RunMethod(New Threading.Thread(Sub() IsValid(True)))
        End Sub

        Private Sub ExcludeSimpleButton_Click(sender As Object, e As EventArgs) Handles ExcludeSimpleButton.Click
            Callback.RunMethod(New Threading.Thread(Sub() IsValid(False)))
        End Sub

        ''' <summary>
        ''' Opens the invoice preview for one selected row by running the "VERFACTURA" menu option
        ''' with a two-entry parameter list. A blank UUID does nothing and shows no message; several
        ''' selected rows get the single-record message.
        ''' </summary>
        Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
            Try
                Dim Seleccionado As Integer() = FacturasGridView.GetSelectedRows
                If Seleccionado IsNot Nothing AndAlso Seleccionado.Length > 1 Then
                    MessageBox.Show("Debe seleccionar solo un registro para poder visualizarlo.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf Seleccionado IsNot Nothing AndAlso Seleccionado.Length = 1 Then
                    Dim UUID As String = FacturasGridView.GetRowCellValue(Seleccionado(0), "UUID").ToString
                    If Not String.IsNullOrEmpty(UUID.Trim) Then
                        Dim Lista As New List(Of String)
                        ' Position 0 of the list is the trimmed UUID; position 1, added next, is
                        ' the origin flag, so this order must be kept.
                        Lista.Add(UUID.Trim)

                        'Verificamos el origen del CFDI si es AuditaNet, lo obtenemos de su webservice 
                        If (configInfo.configGeneral.OriginCFDI = defaultOrigin) Then
                            ' Lista holds strings, so the integer is converted and stored as "1"
                            ' for the default origin and "0" for any other.
                            Lista.Add(1)
                        Else
                            Lista.Add(0)
                        End If


                        Dim Option1 As New CLS_MenuOption("VERFACTURA")
                        Option1.ParameterList = Lista
                        Option1.PerformOption()

                    End If
                Else
                    MessageBox.Show("Seleccione un registro", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("PreviewBarButtonItem_ItemClick: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Writes the XML of every selected invoice into a folder the user chooses. With nothing
        ''' selected it returns silently before the folder prompt; the download loop itself runs on
        ''' the thread given to Callback.RunMethod.
        ''' </summary>
        Private Sub DownLoadXMLBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DownLoadXMLBarButtonItem.ItemClick
            Try
                Dim Seleccionado As Integer() = FacturasGridView.GetSelectedRows
                If Seleccionado Is Nothing OrElse Seleccionado.Length <= 0 Then
                    Exit Sub
                End If

                ' An empty result skips the download and shows the "Seleccione un registro"
                ' message instead.
                Dim seleccionDirectorio As String = CLS_Directory.SelectPath

                If Not String.IsNullOrEmpty(seleccionDirectorio) Then
                    Callback.RunMethod(New Threading.Thread(
                        Sub()

                            ' The lambda captures the handles read at click time, so changes to
                            ' the selection while it runs do not alter which rows are saved.
                            For Each row In Seleccionado
                                ' Rows whose UUID is blank or spaces are skipped without a
                                ' message.
                                Dim UUID As String = FacturasGridView.GetRowCellValue(row, "UUID").ToString

                                If Not String.IsNullOrEmpty(UUID.Trim) Then

                                    ' Bytes come from the same origin choice as
                                    ' ShowXMLBarButtonItem, and each file is named <UUID>.xml in
                                    ' the chosen folder using the untrimmed UUID.
                                    Dim xmlbytes As Byte()

                                    'Verificamos el origen del CFDI si es AuditaNet, lo obtenemos de su webservice 
                                    If (configInfo.configGeneral.OriginCFDI = defaultOrigin) Then
                                        xmlbytes = DIOT_BAL.GetByteXML(UUID)
                                    Else
                                        'Obtener XML AuditaNet webservice
                                        xmlbytes = DIOT_BAL.GetByteXMLAuditaNet(UUID)
                                    End If

                                    'Escribimos los archivos en el directorio seleccionado 
                                    PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(String.Format("{0}\{1}", seleccionDirectorio, UUID & ".xml"), xmlbytes)
                                End If

                            Next

                        End Sub))

                Else
                    MessageBox.Show("Seleccione un registro", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("DownLoadXMLBarButtonItem_ItemClick: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        Private Sub DownLoadPDFBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DownLoadPDFBarButtonItem.ItemClick
            Try
                Dim Seleccionado As Integer() = FacturasGridView.GetSelectedRows

                If Seleccionado.Length > 0 Then
                    Callback.RunMethod(New Threading.Thread(
                       Sub()

                       End Sub))
                Else
                    MessageBox.Show("Seleccione un registro", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("DownLoadPDFBarButtonItem_ItemClick: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Opens the settings dialog modally and, however it closes, calls GetConfig afterwards, so
        ''' a changed CFDI origin applies to the next XML request.
        ''' </summary>
        Private Sub settingsBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles settingsBarButtonItem.ItemClick
            Try
                Using FormDetalle As New DiotSettingsForm
                    FormDetalle.ShowDialog()
                End Using

                Call GetConfig()
            Catch ex As Exception
                MessageBox.Show(String.Format("settingsBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' The four marking handlers pass a code to rowSelection: 0 here, 1 from DesmarcarTodos, 2
        ''' from MarcarErrores and 3 from DesmarcarErrores. The Try covers only creating the thread
        ''' and handing it to Callback; anything caught is rethrown with the handler name prefixed.
        ''' </summary>
        Private Sub MarcarTodosBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles MarcarTodosBarButtonItem.ItemClick
            Try
                Callback.RunMethod(New Threading.Thread(
                        Sub()

                            Call rowSelection(0)

                        End Sub))
            Catch ex As Exception
                Throw New Exception(String.Format("MarcarTodosBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Code 1; see the MarcarTodos handler for the mapping.
        ''' </summary>
        Private Sub DesmarcarTodosBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DesmarcarTodosBarButtonItem.ItemClick
            Try
                Callback.RunMethod(New Threading.Thread(
                        Sub()

                            Call rowSelection(1)

                        End Sub))
            Catch ex As Exception
                Throw New Exception(String.Format("DesmarcarTodosBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Code 2; see the MarcarTodos handler for the mapping.
        ''' </summary>
        Private Sub MarcarErroresBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles MarcarErroresBarButtonItem.ItemClick
            Try
                Callback.RunMethod(New Threading.Thread(
                        Sub()

                            Call rowSelection(2)

                        End Sub))
            Catch ex As Exception
                Throw New Exception(String.Format("MarcarErroresBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Code 3; see the MarcarTodos handler for the mapping.
        ''' </summary>
        Private Sub DesmarcarErroresBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DesmarcarErroresBarButtonItem.ItemClick
            Try
                Callback.RunMethod(New Threading.Thread(
                        Sub()

                            Call rowSelection(3)

                        End Sub))
            Catch ex As Exception
                Throw New Exception(String.Format("DesmarcarErroresBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

#End Region

        Private Sub FacturasPivotGridControl_Click(sender As Object, e As EventArgs)

        End Sub

        Private Sub TipoComprobantePivotGridField_SummaryTypeChanged(sender As Object, e As EventArgs)
            Dim x As Object = sender
            MessageBox.Show(sender)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Prepares the form and its shared objects; every other member here relies on what it
        ''' creates. Failures are rethrown with a "LoadControls:" prefix.
        ''' </summary>
        Private Sub LoadControls()
            Try
                FormNameBarStaticItem.Caption = Name
                ProgramMessageBarStaticItem.Caption = CONFIG.ProjectName
                ' The year list runs from 2014 up to and including the current year.
                For y As Integer = 2014 To Date.Now.Year
                    YearsComboBoxEdit.Properties.Items.Add(y)
                Next
                MonthsComboBoxEdit.Properties.Items.AddRange({"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})

                ' Both defaults point at the previous month: in any January, AddMonths(-1) gives
                ' December of the prior year, so the year becomes the prior year and the month
                ' index 11.
                YearsComboBoxEdit.EditValue = Date.Now.AddMonths(-1).Year
                ' Month is 1 to 12 while SelectedIndex is zero-based, so 1 maps to index 0,
                ' "Enero".
                MonthsComboBoxEdit.SelectedIndex = Date.Now.AddMonths(-1).Month - 1

                ' Callback and its GralCallBack handler must exist before any click handler or
                ' export method fires events through it.
                Callback = New CLS_BackgroundCallBack
                AddHandler Callback.GralCallBack, AddressOf CallBack_GralCallBack
                Splash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Normal, DevExpress.Utils.HorzAlignment.Default)
                DIOT_BAL = New CLS_DIOT_BAL
                CompaniaBAL = New CLS_CompaniaBAL
                ' Company data is fetched once here and only shown in the label below.
                CompaniaInfo = CompaniaBAL.GetCompaniaInfo

                CompanySimpleLabelItem.Text = String.Format("Datos de la empresa: {0} - {1}", CompaniaInfo.Rfc, CompaniaInfo.RazonSocial)

                ' LoadTable must precede FormatTable, which binds the grid to the dtDiot it
                ' creates; the DIOT buttons then stay disabled until EnabledButtons finds rows.
                Call LoadTable()
                Call FormatTable()
                Call DisableButtons()
            Catch ex As Exception
                Throw New Exception(String.Format("LoadControls: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Loads configInfo from a relative path, so the file is looked up in the process working
        ''' directory. When it is absent, defaults are built instead of failing; read or deserialize
        ''' errors are rethrown with a "GetConfig:" prefix.
        ''' </summary>
        Private Sub GetConfig()
            Try

                ' Replace removes the placeholder, leaving "ConfigurationDIOT.xml".
                Dim nombreXml = "ConfigurationDIOT<0>.xml".Replace("<0>", "")

                If File.Exists(nombreXml) Then
                    configInfo = CLS_ConfigDIOT_Info.Deserialize(nombreXml)
                Else
                    configInfo = New CLS_ConfigDIOT_Info
                    ' OriginCFDI is kept as a string, and the handlers compare it with
                    ' defaultOrigin to choose the XML source.
                    configInfo.configGeneral.OriginCFDI = CStr(0)
                    configInfo.configGeneral.useContaNET = False
                End If

            Catch ex As Exception
                Throw New Exception(String.Format("GetConfig: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Turns off the DIOT generate, tab, batch and Excel controls; EnabledButtons later turns
        ''' on all of these except GenerateDIOTButtonItem.
        ''' </summary>
        Private Sub DisableButtons()
            GenerateDIOTButtonItem.Enabled = False
            DIOTTabNavigationPage.Enabled = False
            SaveBatchBarButtonItem.Enabled = False
            SaveExcelBarButtonItem.Enabled = False
        End Sub

        ''' <summary>
        ''' Acts only when dtDiot has at least one row; an empty or missing table leaves the
        ''' controls disabled and the selected tab unchanged.
        ''' </summary>
        Private Sub EnabledButtons()
            If dtDiot IsNot Nothing AndAlso dtDiot.Rows.Count > 0 Then
                DIOTTabNavigationPage.Enabled = True
                OperacionTabPane.SelectedPage = DIOTTabNavigationPage
                SaveBatchBarButtonItem.Enabled = True
                SaveExcelBarButtonItem.Enabled = True
            End If
        End Sub

        ''' <summary>
        ''' Rebuilds dtDiot with string columns from ColumnsDIOT followed by decimal columns from
        ''' ColumnsDIOTIImpuestos, all upper-cased. That column order is the field order SaveBatch
        ''' writes and the column order SaveExcel copies.
        ''' </summary>
        Private Sub LoadTable()
            Try
                dtDiot = New DataTable()

                For Each column In ColumnsDIOT
                    dtDiot.Columns.Add(column.ToUpper(), GetType(String))
                Next

                For Each column In ColumnsDIOTIImpuestos
                    dtDiot.Columns.Add(column.ToUpper(), GetType(Decimal))
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("LoadTable: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Binds dtDiot to the DIOT grid; the first column's footer counts rows and each tax
        ''' column's footer shows a sum.
        ''' </summary>
        Private Sub FormatTable()
            Try
                DIOTGridControl.DataSource = dtDiot

                DIOTGridView.Columns(0).SummaryItem.SummaryType = SummaryItemType.Count

                For Each column In ColumnsDIOTIImpuestos
                    ' Columns are found by the upper-cased names LoadTable used. "C0" shows
                    ' currency without decimals, so 1234.5 appears as about 1,235 with the
                    ' culture's currency symbol, while the footer's "{0:C}" keeps the culture's
                    ' default decimals.
                    DIOTGridView.Columns(column.ToUpper).DisplayFormat.FormatString = "C0"
                    DIOTGridView.Columns(column.ToUpper).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    DIOTGridView.Columns(column.ToUpper).SummaryItem.SummaryType = SummaryItemType.Sum
                    DIOTGridView.Columns(column.ToUpper).SummaryItem.DisplayFormat = "{0:C}"
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("FormatTable: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Writes dtDiot as a pipe-delimited text file and reports progress through Callback
        ''' events, first LOAD and SHOWSPLASH, then FINISHED or ERROR. Errors are reported as an
        ''' ERROR event, not rethrown.
        ''' </summary>
        Private Sub SaveBatch(ByVal FilePath As String)
            Try
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH",
                                                                          .MssgGral = "Por favor, espere un momento...",
                                                                          .MssgDet = "Generando archivo batch"})

                ' StreamWriter(path) replaces any existing file at FilePath.
                Using file As New StreamWriter(FilePath)
                    For Each row As DataRow In dtDiot.Rows
                        ' Rows with no positive amount in the columns ClearLine checks are left
                        ' out of the file.
                        If ClearLine(row) Then
                            ' Values are joined in column order and DBNull becomes an empty
                            ' string; with a trailing pipe added, a row of A, B and a null gives
                            ' "A|B||".
                            Dim strLine As String = String.Join("|", row.ItemArray)
                            strLine = String.Format("{0}|", strLine)
                            file.WriteLine(strLine)
                        End If
                    Next
                End Using

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED",
                                                                         .MssgGral = "Archivo guardado correctamente"})
            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR",
                                                                         .MssgError = String.Format("SaveBatch: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>
        ''' Returns True as soon as any listed amount column holds a value above zero; nulls are
        ''' skipped and zero or negative values do not count. A listed name missing from the row
        ''' raises an error that is rethrown with a "ClearLine:" prefix, which SaveBatch then
        ''' reports as ERROR.
        ''' </summary>
        Private Function ClearLine(ByVal Row As DataRow) As Boolean
            Try
                Dim lstColumns As String() = {"Valor Actos 16%", "Valor Actos 15%", _
                                              "IVANoAcreditable16%", "Valor Actos 11%", _
                                              "Valor Actos 10%", "Valor Actos 8%", _
                                              "IVANoAcreditable11%", "IVANoAcreditable8%", _
                                              "ValorActosByS16%", "IVANoAcreditableImportacion16%", _
                                              "ValorActosByS11%", "IVANoAcreditableImportacion11%", _
                                              "ValorActosBySExentos", "Valor Actos 0%", _
                                              "ActosExentos", "IVARetenido", "Devoluciones"}
                For Each CurrentColumn In lstColumns
                    If Not IsDBNull(Row(CurrentColumn)) Then
                        If Convert.ToDouble(Row(CurrentColumn)) > 0 Then Return True
                    End If
                Next
                ' Reached only when every listed column is null or not positive, so SaveBatch
                ' drops the row.
                Return False
            Catch ex As Exception
                Throw New Exception(String.Format("ClearLine: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Exports dtDiot to an Excel 97-2003 workbook built from a template, optionally opens it,
        ''' then deletes the template copy. Progress and errors go through Callback events like
        ''' SaveBatch, and nothing is rethrown.
        ''' </summary>
        Private Sub SaveExcel(ByVal FilePath As String, ByVal OpenFile As Boolean)
            Try
                ' Both paths are relative, so they resolve under the process working directory.
                Dim TemplateSource As String = New FileInfo("Temp/TemplateDIOT.xls").FullName
                Dim TempDirectory As String = New FileInfo("Temp/").FullName

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH",
                                                                          .MssgGral = "Por favor, espere un momento...",
                                                                          .MssgDet = "Exportando registros"})

                ' Directory.CreateDirectory leaves an existing folder untouched, so this step does
                ' no harm when Temp already exists.
                If Not File.Exists(TempDirectory) Then
                    Directory.CreateDirectory(TempDirectory)
                End If

                If Not File.Exists(TemplateSource) Then
                    ' Writes the template out of the embedded resource whenever it is not on disk,
                    ' so the export does not depend on the file being shipped.
                    PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(TemplateSource, My.Resources.TemplateDIOT)
                End If

                ' The template is loaded into memory and the result is saved to FilePath, so the
                ' template file is not changed by the export.
                Dim ExcelDocument As IWorkbook = Factory.GetWorkbook(TemplateSource)
                Dim ExcelWorkSheet As IWorksheet = ExcelDocument.Worksheets(0)

                ExcelWorkSheet.Cells("C3").Value = Period
                ' Data starts in A6 with no header row, in dtDiot column order; three rows fill
                ' spreadsheet rows 6 to 8.
                ExcelWorkSheet.Cells("A6").CopyFromDataTable(dtDiot, SpreadsheetGear.Data.SetDataFlags.NoColumnHeaders)
                ExcelWorkSheet.UsedRange.Columns.AutoFit()

                ExcelDocument.SaveAs(FilePath, SpreadsheetGear.FileFormat.Excel8)
                If OpenFile Then CLS_Excel.OpenExcelFile(FilePath)

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED",
                                                                          .MssgGral = "Archivo guardado correctamente"})

                ' The template copy is removed after FINISHED has been reported, and any delete
                ' failure is ignored so a locked file cannot turn a finished export into an error.
                Try
                    If File.Exists(TemplateSource) Then File.Delete(TemplateSource)
                Catch ex As Exception

                End Try
            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR",
                                                                          .MssgError = String.Format("SaveExcel: {0}", ex.Message)})
            End Try
        End Sub

#End Region

    End Class
End Namespace
