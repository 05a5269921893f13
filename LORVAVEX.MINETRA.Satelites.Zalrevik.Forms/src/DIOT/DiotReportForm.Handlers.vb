' Handles the DIOT report form: the user picks a year and month, and a search loads invoices,
' foreign-trade imports and the return table through DIOT_BAL inside a Thread handed to
' Callback.RunMethod. Results go back as tagged events (UPDATE, UPDATECOMERCIO, UPDATEDIOT) to the
' CallBack_GralCallBack handler that LoadControls registers. Saving the batch text or Excel file,
' downloading XML or PDF, and marking rows are handed off the same way, while dialogs and grid
' styling stay in the handlers. The form shares state through fields: dtDiot gates the save
' buttons, dtFacturasDiot and dsComercioExterior guard the row colouring, and configInfo decides
' where invoice XML comes from.
Imports LORVAVEX.PROCNASA.Controls

Namespace DIOT
    Partial Public Class DiotReportForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        ''' <summary>
        ''' Se ejecuta el metodo  cuando  clic en el Formulario. 
        ''' </summary>
        Private Sub xGDP100010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            ' The order matters: LoadControls creates Callback, DIOT_BAL and the bound dtDiot, and
            ' only then does GetConfig set configInfo, which the XML viewer and the invoice
            ' preview read. Any failure in either step reaches this catch and is shown as a single
            ' error box.
            Try
                LoadControls()
                GetConfig()
            Catch ex As Exception
                MessageBox.Show(String.Format("xGDP100010_Load: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Se ejecuta el metodo  cuando  clic en el Formulario. 
        ''' </summary>
        Private Sub SearchSimpleButton_Click(sender As Object, e As EventArgs) Handles SearchSimpleButton.Click
            Try

                ' The year, month and type are read into locals here, on the UI thread, so the
                ' lambda below works on captured values and never touches the combo boxes. The
                ' month is the zero-based list index plus one: picking "Marzo" (index 2) gives
                ' month 3.
                Dim year As Integer = CInt(YearsComboBoxEdit.EditValue)
                Dim month As Integer = MonthsComboBoxEdit.SelectedIndex + 1
                Dim type As String = "pagos"
                ' Period becomes the month text, " de ", then the year text, taken straight from
                ' what the combo boxes display.
                Period = String.Format("{0} de {1}", MonthsComboBoxEdit.Text, YearsComboBoxEdit.Text)
                ' The invoices tab is brought to the front, and the save and generate actions are
                ' disabled while dtDiot is being replaced. EnabledButtons turns them back on only
                ' when the new dtDiot has rows.
                OperacionTabPane.SelectedPage = FacturasTabNavigationPage
                DisableButtons()

                Callback.RunMethod(New System.Threading.Thread(Sub()

                                                                   ' Periodo and fechaFin come from
                                                                   ' CLS_FormatDate.GetFechaConsulta, not from the
                                                                   ' selected year and month. The "yyyyMM" text has six
                                                                   ' digits and converts implicitly to an Integer equal
                                                                   ' to the year times 100 plus the month.
                                                                   Dim Periodo As Integer = Format(WinForms.Common.Classes.CLS_FormatDate.GetFechaConsulta(), "yyyyMM")
                                                                   Dim fechaFin As Date = WinForms.Common.Classes.CLS_FormatDate.GetFechaConsulta

                                                                   If type = "pagos" Then

                                                                       ' The three fields are replaced on the worker thread
                                                                       ' before any event is fired, so each UPDATE event
                                                                       ' carries the table that was just assigned to its
                                                                       ' field.
                                                                       dsComercioExterior = DIOT_BAL.GetComercioExterior(year, month, type)
                                                                       dtFacturasDiot = DIOT_BAL.GetFacturasDIOT(fechaFin, Periodo, year, month)
                                                                       dtDiot = DIOT_BAL.GetData(year, month)
                                                                       ' The results are published to the grids: the invoices (also the pivot's table, beside the month's payments for its drill-down), the imports and the return.
                                                                       ds = New DataSet : ds.Tables.Add(dtFacturasDiot) : ds.Tables.Add(DIOT_BAL.GetPagos(year, month, configInfo.configGeneral.OriginCFDI))
                                                                       ' Three events are fired in order: UPDATE carries
                                                                       ' the invoices, UPDATECOMERCIO carries only the
                                                                       ' first table of dsComercioExterior, and UPDATEDIOT
                                                                       ' carries the return table. The StepCustom tag is
                                                                       ' what tells the registered handler which result it
                                                                       ' has received.
                                                                       Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATE", .TableValue = dtFacturasDiot})
                                                                       Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATECOMERCIO", .TableValue = dsComercioExterior.Tables(0)})
                                                                       Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATEDIOT", .TableValue = dtDiot})
                                                                   Else
                                                                       dtFacturasDiot = DIOT_BAL.GetFacturasDIOT(fechaFin, Periodo, year, month)
                                                                   End If
                                                               End Sub
                                    ))

            Catch ex As Exception
                MessageBox.Show(String.Format("SearchSimpleButton_Click: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub


        Private Sub GenerateDIOTButtonItem_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles GenerateDIOTButtonItem.ItemClick
            Try
                ' Reads and captures the selected year and month the same way the search does, but
                ' only dtDiot is rebuilt. The invoice and import grids keep whatever the last
                ' search loaded.
                Dim year As Integer = CInt(YearsComboBoxEdit.EditValue)
                Dim month As Integer = MonthsComboBoxEdit.SelectedIndex + 1
                Dim type As String = "DIOT"
                Period = String.Format("{0} de {1}", MonthsComboBoxEdit.Text, YearsComboBoxEdit.Text)


                Callback.RunMethod(New System.Threading.Thread(Sub()

                                                                   ' Reassigning dtDiot is what makes the save buttons
                                                                   ' act on the regenerated return, since both check
                                                                   ' and write this field.
                                                                   dtDiot = DIOT_BAL.GetData(year, month)
                                                                   Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATEDIOT", .TableValue = dtDiot})
                                                               End Sub
                                    ))

            Catch ex As Exception
                MessageBox.Show(String.Format("SearchSimpleButton_Click: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Se ejecuta el metodo cuando clic en el formulario. 
        ''' </summary>
        Private Sub SaveBatchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBatchBarButtonItem.ItemClick
            Try
                ' dtDiot always exists after LoadTable, but it starts with no rows, so the file
                ' dialog opens only after a search or generate has filled it with at least one
                ' row.
                If Not dtDiot Is Nothing AndAlso dtDiot.Rows.Count > 0 Then
                    ' The suggested file name is FileName with ".txt" added. A cancelled dialog
                    ' returns an empty path and nothing is written.
                    Dim FilePath As String = WinForms.Common.Classes.CLS_FileAccess.PerformSaveFileDialog("Guardar archivo", "Documentos de texto (*.txt)|*.txt", ".txt", String.Format("{0}.txt", FileName))

                    If Not String.IsNullOrEmpty(FilePath) Then

                        Callback.RunMethod(New System.Threading.Thread(Sub()
                                                                           ' SaveBatch runs inside the handed-off thread and
                                                                           ' reports progress, success and failure itself
                                                                           ' through Callback events, so errors raised while
                                                                           ' writing never reach the catch below.
                                                                           SaveBatch(FilePath)
                                                                       End Sub
                                    ))
                    End If
                Else
                    MessageBox.Show("No se encontrarón Facturas validas para generar el archivo Batch", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("SaveBatchBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Se ejecuta el metodo cuando clic en el formulario. 
        ''' </summary>
        Private Sub SaveExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveExcelBarButtonItem.ItemClick
            Try
                ' Uses the same guard as the batch save: dtDiot must hold at least one row before
                ' the dialog opens.
                If Not dtDiot Is Nothing AndAlso dtDiot.Rows.Count > 0 Then
                    Dim FilePath As String = WinForms.Common.Classes.CLS_FileAccess.PerformSaveFileDialog("Guardar archivo", "Libro de Excel (*.xls)|*.xls", ".xls", String.Format("{0}.xls", FileName))

                    If Not String.IsNullOrEmpty(FilePath) Then

                        Callback.RunMethod(New System.Threading.Thread(Sub()

                                                                           ' SaveExcel receives the chosen .xls path and True.
                                                                           ' The work runs inside the handed-off thread, like
                                                                           ' the batch save.
                                                                           SaveExcel(FilePath, True)
                                                                       End Sub
                                    ))

                    End If
                Else
                    MessageBox.Show("No se encontrarón Facturas validas para generar el archivo excel", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("SaveExcelBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub


        ''' <summary>
        ''' Cambia el color dependiendo si es Valido o tiene Errores.
        ''' </summary>
        Private Sub FacturasGridView_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles FacturasGridView.RowStyle
            Try
                ' Rows whose HasError cell equals 1 are painted salmon. Negative row handles, such
                ' as group rows, are skipped by the RowHandle check, and the empty-table guard
                ' avoids reading cells before a search has loaded data.
                If Not dtFacturasDiot Is Nothing AndAlso dtFacturasDiot.Rows.Count > 0 AndAlso e.RowHandle >= 0 AndAlso FacturasGridView.GetRowCellValue(e.RowHandle, "HasError") = 1 Then
                    e.Appearance.BackColor = Color.Salmon
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Cambia el color dependiendo si es Valido.
        ''' </summary>
        Private Sub ComercioExteriorGridView_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles ComercioExteriorGridView.RowStyle
            Try
                ' Imports whose Aplica cell equals 0 are painted salmon. Aplica is the value that
                ' SetAplicaComercioExterior writes, so excluded rows change colour on the next
                ' repaint.
                If Not dsComercioExterior Is Nothing AndAlso dsComercioExterior.Tables.Count > 0 AndAlso dsComercioExterior.Tables(0).Rows.Count > 0 _
                AndAlso e.RowHandle >= 0 AndAlso ComercioExteriorGridView.GetRowCellValue(e.RowHandle, "Aplica") = 0 Then
                    e.Appearance.BackColor = Color.Salmon
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Visualiza el XML 
        ''' </summary>
        Private Sub ShowXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowXMLBarButtonItem.ItemClick
            Try
                Dim selectedRows() As Integer = FacturasGridView.GetSelectedRows()
                Dim UUId As String
                Dim FacturaInfo As Core.EntityObjects.CLS_gMaestraInfo
                Dim gMaestraBAL As Core.BusinessLayer.CLS_gMaestraBAL

                ' Only one selected row can be viewed: more than one shows a notice and stops,
                ' exactly one goes on, and none falls through to the final Else.
                If Not selectedRows Is Nothing AndAlso selectedRows.Length > 1 Then
                    MessageBox.Show("Debe seleccionar solo un registro para poder visualizarlo.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                ElseIf Not selectedRows Is Nothing AndAlso selectedRows.Length = 1 Then

                    ' The UUID cell is converted with ToString and then trimmed for the emptiness
                    ' test. A blank UUID shows "not found" instead of querying.
                    UUId = FacturasGridView.GetRowCellValue(selectedRows(0), "UUID").ToString
                    If Not String.IsNullOrEmpty(UUId.Trim) Then

                        Using ctrl As New XmlViewForm
                            FacturaInfo = New Core.EntityObjects.CLS_gMaestraInfo
                            gMaestraBAL = New Core.BusinessLayer.CLS_gMaestraBAL

                            ' The XML source depends on configuration: when configInfo's
                            ' OriginCFDI equals defaultOrigin it comes from
                            ' CLS_gMaestraBAL.GetXML, otherwise from DIOT_BAL.getXMLAuditaNet.
                            If configInfo.configGeneral.OriginCFDI = defaultOrigin Then
                                FacturaInfo.XML = gMaestraBAL.GetXML(UUId)
                            Else
                                FacturaInfo.XML = DIOT_BAL.getXMLAuditaNet(UUId)

                            End If

                            ' Both a null XML and one that is only whitespace count as missing.
                            If String.IsNullOrEmpty(FacturaInfo.XML) OrElse String.Compare(FacturaInfo.XML.Trim(), String.Empty, True) = 0 Then
                                ' Throwing inside the Using block disposes XmlViewForm
                                ' before it is ever shown.
                                Throw New Exception("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT.")
                            End If

                            ' The viewer is shown modally and is disposed by the Using block when
                            ' it closes.
                            ctrl.gMaestraInfo = FacturaInfo
                            ctrl.ShowDialog()
                        End Using
                    Else
                        MessageBox.Show("No se encontró la factura a visualizar", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show("Debe seleccionar por lo menos un registro para poder visualizarlo.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Catch ex As Exception
                ' The missing-XML exception thrown above ends up here and is shown as an
                ' information box containing only its message.
                MessageBox.Show(String.Format(ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Registros que van a ser incluidos en el Grid
        ''' </summary>
        Private Sub IncludeBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles IncludeBarButtonItem.ItemClick
            ' IsValid(True) runs inside the handed-off thread. The exclude handlers run the same
            ' call with False, and the argument is the only difference between them.
            Callback.RunMethod(New System.Threading.Thread(Sub()

                                                               IsValid(True)

                                                           End Sub
                                    ))
        End Sub

        ''' <summary>
        ''' Registros que  no van a ser incluidos en el Grid
        ''' </summary>
        Private Sub ExcludeBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcludeBarButtonItem.ItemClick
            ' Hands IsValid(False) to Callback.RunMethod inside a new Thread, the counterpart of
            ' the include action.
            Callback.RunMethod(New System.Threading.Thread(Sub()

                                                               IsValid(False)

                                                           End Sub
                                    ))
        End Sub

        ''' <summary>
        ''' Registros que van a ser incluidos en el Grid
        ''' </summary>
        Private Sub IncludeSimpleButton_Click(sender As Object, e As EventArgs)
            ' Does the same hand-off as IncludeBarButtonItem_ItemClick: IsValid(True) inside a
            ' Thread given to Callback.RunMethod.
            Callback.RunMethod(New System.Threading.Thread(Sub()

                                                               IsValid(True)

                                                           End Sub
                                    ))
        End Sub

        ''' <summary>
        ''' Registros que se no van a ser incluidos en el Grid
        ''' </summary>
        Private Sub ExcludeSimpleButton_Click(sender As Object, e As EventArgs)
            ' Does the same hand-off as ExcludeBarButtonItem_ItemClick: IsValid(False) inside a
            ' Thread given to Callback.RunMethod.
            Callback.RunMethod(New System.Threading.Thread(Sub()

                                                               IsValid(False)

                                                           End Sub
                                    ))
        End Sub

        ''' <summary>
        ''' Visualiza la factura 
        ''' </summary>
        Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
            Try
                Dim selectedRows() As Integer = FacturasGridView.GetSelectedRows()
                Dim uuid As String
                Dim parameters As List(Of String)

                ' Uses the same one-row rule as the XML viewer, but with no selection it exits
                ' with "Seleccione un registro".
                If Not selectedRows Is Nothing AndAlso selectedRows.Length > 1 Then
                    MessageBox.Show("Debe seleccionar solo un registro para poder visualizarlo.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                ElseIf Not selectedRows Is Nothing AndAlso selectedRows.Length = 1 Then
                    uuid = FacturasGridView.GetRowCellValue(selectedRows(0), "UUID").ToString
                Else
                    MessageBox.Show("Seleccione un registro", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' A blank UUID ends the handler silently, with no message.
                If Not String.IsNullOrEmpty(uuid.Trim) Then
                    parameters = New List(Of String)
                    parameters.Add(uuid.Trim)

                    ' The second parameter is a flag for the invoice source. Adding the Integer 1
                    ' or 0 to a List(Of String) converts it implicitly, so the list holds, for
                    ' example, the trimmed UUID and "1" when OriginCFDI equals defaultOrigin.
                    If configInfo.configGeneral.OriginCFDI = defaultOrigin Then
                        parameters.Add(1)
                    Else
                        parameters.Add(0)
                    End If

                    ' The "VERFACTURA" menu option receives the list as its ParameterList and
                    ' performs the preview.
                    Dim option_ = New Classes.CLS_MenuOption("VERFACTURA") With {.ParameterList = parameters}
                    option_.PerformOption()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("PreviewBarButtonItem_ItemClick: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Descarga el XML en la ruta indicada
        ''' </summary>
        Private Sub DownLoadXMLBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownLoadXMLBarButtonItem.ItemClick
            Try
                Dim selectedRows() As Integer = FacturasGridView.GetSelectedRows()
                Dim FolderPath As String
                Dim BackGroupThread As Threading.Thread

                ' With no rows selected the handler exits before asking for a folder, and shows no
                ' message.
                If selectedRows Is Nothing OrElse selectedRows.Length <= 0 Then
                    Exit Sub
                End If

                ' An empty FolderPath means no folder was chosen. That case goes to the Else
                ' branch below and nothing is downloaded.
                FolderPath = WinForms.Common.Classes.CLS_Directory.SelectPath()

                If Not String.IsNullOrEmpty(FolderPath) Then

                    ' selectedRows holds the row handles read when the button was clicked, and the
                    ' thread closes over that array. DownloadXML therefore receives those handles
                    ' even if the selection changes afterwards.
                    BackGroupThread = New Threading.Thread(Sub()
                                                               DownloadXML(selectedRows, FolderPath)
                                                           End Sub)
                    Callback.RunMethod(BackGroupThread)
                Else
                    MessageBox.Show("Seleccione un registro", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("DownLoadXMLBarButtonItem_ItemClick: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Descarga el PDF de los registros seleccionados
        ''' </summary>
        Private Sub DownLoadPDFBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownLoadPDFBarButtonItem.ItemClick
            Try


                ' Unlike the XML download, no folder is asked for here: DownloadPDF receives only
                ' the row handles.
                Dim selectedRows() As Integer = FacturasGridView.GetSelectedRows()

                ' Every selected row is passed to DownloadPDF. There is no single-row limit here.
                If selectedRows.Length > 0 Then

                    Callback.RunMethod(New Threading.Thread(Sub()
                                                                DownloadPDF(selectedRows)
                                                            End Sub))
                Else
                    MessageBox.Show("Seleccione un registro", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("DownLoadPDFBarButtonItem_ItemClick: {0}", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Muestra la ventana de configuracion de la DIOT
        ''' </summary>
        Private Sub settingsBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles settingsBarButtonItem.ItemClick
            Try
                ' The settings dialog is modal, so GetConfig runs only after it closes. configInfo
                ' is then reloaded from the file, or rebuilt with defaults if the file is absent.
                Using ctrl As New DiotSettingsForm

                    ctrl.ShowDialog()
                End Using
                GetConfig()

            Catch ex As Exception
                MessageBox.Show(String.Format("settingsBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Marca todos los registros
        ''' </summary>
        Private Sub MarcarTodosBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles MarcarTodosBarButtonItem.ItemClick
            Try
                ' Hands rowSelection code 0 to the thread. The four mark and unmark handlers
                ' differ only in the code they pass: 0 from MarcarTodos, 1 from DesmarcarTodos, 2
                ' from MarcarErrores and 3 from DesmarcarErrores.
                Callback.RunMethod(New System.Threading.Thread(Sub()
                                                                   rowSelection(0)
                                                               End Sub))

            Catch ex As Exception
                ' Unlike the other handlers, these four rethrow a failure with the handler name as
                ' a prefix instead of showing a message box. Only the hand-off is inside the Try,
                ' so failures within rowSelection are not caught here.
                Throw New Exception(String.Format("MarcarTodosBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' desmarca todos los registros
        ''' </summary>
        Private Sub DesmarcarTodosBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DesmarcarTodosBarButtonItem.ItemClick
            Try
                Callback.RunMethod(New System.Threading.Thread(Sub()

                                                                   ' Passes code 1 to rowSelection.
                                                                   rowSelection(1)

                                                               End Sub))

            Catch ex As Exception
                Throw New Exception(String.Format("DesmarcarTodosBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' marca todos los registros que tengan errores
        ''' </summary>
        Private Sub MarcarErroresBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles MarcarErroresBarButtonItem.ItemClick
            Try
                Callback.RunMethod(New System.Threading.Thread(Sub()
                                                                   ' Passes code 2 to rowSelection.
                                                                   rowSelection(2)
                                                               End Sub))

            Catch ex As Exception
                Throw New Exception(String.Format("MarcarErroresBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' desmarca todos los registros que tengan errores
        ''' </summary>
        Private Sub DesmarcarErroresBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DesmarcarErroresBarButtonItem.ItemClick
            Try
                Callback.RunMethod(New System.Threading.Thread(Sub()
                                                                   ' Passes code 3 to rowSelection.
                                                                   rowSelection(3)
                                                               End Sub))

            Catch ex As Exception
                Throw New Exception(String.Format("DesmarcarErroresBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        Private Sub FacturasPivotGridControl_Click(sender As Object, e As EventArgs)

        End Sub

        Private Sub TipoComprobantePivotGridField_SummaryTypeChanged(sender As Object, e As EventArgs) Handles TipoComprobantePivotGridField.SummaryTypeChanged
            ' Shows the sender's ToString text in a message box each time the pivot field's
            ' summary type changes.
            Dim s = sender
            MessageBox.Show(Convert.ToString(s))
        End Sub

        ''' <summary>
        ''' Carga los controles en el formulario.
        ''' </summary>
        Private Sub LoadControls()

            Try
                ' The status bar shows the form's Name and the project name from the PROCNASA
                ' global configuration.
                FormNameBarStaticItem.Caption = Me.Name
                ProgramMessageBarStaticItem.Caption = PROCNASA.GLOBAL.CONFIG.ProjectName


                Dim currentYear = Date.Now.Year

                ' The year list runs from 2014 up to and including the current year. Items are
                ' added as Integers, and the search converts EditValue back with CInt.
                For i = 2014 To currentYear
                    YearsComboBoxEdit.Properties.Items.Add(i)
                Next

                MonthsComboBoxEdit.Properties.Items.AddRange({"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
                ' The default selection is the previous month, computed with AddMonths(-1) so that
                ' January rolls back correctly: the year becomes the previous year and the month
                ' index becomes 11, which is "Diciembre".
                YearsComboBoxEdit.EditValue = Date.Now.AddMonths(-1).Year
                MonthsComboBoxEdit.SelectedIndex = Date.Now.AddMonths(-1).Month - 1

                ' Callback has to exist, with its GralCallBack handler attached, before any other
                ' handler calls RunMethod or FireEvent. All background results come back through
                ' this one subscription.
                Callback = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
                AddHandler Callback.GralCallBack, AddressOf CallBack_GralCallBack
                Splash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.OnlyWheel, DevExpress.Utils.HorzAlignment.Default)
                DIOT_BAL = New Core.BusinessLayer.DIOT.CLS_DIOT_BAL
                CompaniaBAL = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                ' The company header shows the Rfc and RazonSocial from
                ' CLS_CompaniaBAL.GetCompaniaInfo, which is loaded once when the form loads.
                CompaniaInfo = CompaniaBAL.GetCompaniaInfo

                CompanySimpleLabelItem.Text = String.Format("Datos de la empresa: {0} - {1}", CompaniaInfo.Rfc, CompaniaInfo.RazonSocial)
                ' LoadTable must come before FormatTable, because FormatTable binds dtDiot to the
                ' grid and then looks up its columns by their upper-cased names.
                LoadTable()
                FormatTable()

                DisableButtons()

            Catch ex As Exception
                Throw New Exception(String.Format("LoadControls: {0}", ex.Message))
            End Try


        End Sub

        ''' <summary>
        ''' obtiene la configuracion de la DIOT
        ''' </summary>
        Private Sub GetConfig()
            Try
                ' Replacing "<0>" with an empty string leaves "ConfigurationDIOT.xml". It is a
                ' relative path, so it resolves against the process's current directory.
                Dim path As String = "ConfigurationDIOT<0>.xml".Replace("<0>", "")

                If IO.File.Exists(path) Then
                    configInfo = Core.EntityObjects.DIOT.CLS_ConfigDIOT_Info.Deserialize(path)
                Else
                    ' With no file, a default configuration is built in memory: OriginCFDI is set
                    ' to defaultOrigin and useContaNET to False. Nothing is written to disk here.
                    configInfo = New Core.EntityObjects.DIOT.CLS_ConfigDIOT_Info
                    configInfo.configGeneral.OriginCFDI = defaultOrigin
                    configInfo.configGeneral.useContaNET = False
                End If

            Catch ex As Exception
                Throw New Exception(String.Format("GetConfig: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        '''  metodo Deshabilita los botoque en el formulario.
        ''' </summary>
        Private Sub DisableButtons()
            ' Turns off generation, the DIOT tab and both save actions. The search calls this
            ' before replacing dtDiot, and LoadControls calls it once at startup.
            Me.GenerateDIOTButtonItem.Enabled = False
            Me.DIOTTabNavigationPage.Enabled = False
            Me.SaveBatchBarButtonItem.Enabled = False
            Me.SaveExcelBarButtonItem.Enabled = False
        End Sub

        ''' <summary>
        '''  metodo Habilita los botoque en el formulario.
        ''' </summary>
        Private Sub EnabledButtons()
            ' Everything stays disabled when dtDiot is missing or empty. When it has rows, the
            ' DIOT tab is enabled and selected and both save actions are turned on.
            If Not dtDiot Is Nothing AndAlso dtDiot.Rows.Count > 0 Then
                Me.DIOTTabNavigationPage.Enabled = True
                Me.OperacionTabPane.SelectedPage = DIOTTabNavigationPage
                Me.SaveBatchBarButtonItem.Enabled = True
                Me.SaveExcelBarButtonItem.Enabled = True
            End If
        End Sub

        ''' <summary>
        ''' Carga la tabla dtDiot con los Datos Obtenidos.
        ''' </summary>
        Private Sub LoadTable()
            Try
                ' Builds an empty table whose columns are the ColumnsDIOT names typed as String,
                ' followed by the ColumnsDIOTIImpuestos names typed as Decimal. All names are
                ' upper-cased, and FormatTable relies on that casing.
                dtDiot = New DataTable
                For Each item In ColumnsDIOT
                    dtDiot.Columns.Add(item.ToUpper(), GetType(String))
                Next

                For Each item In ColumnsDIOTIImpuestos
                    dtDiot.Columns.Add(item.ToUpper(), GetType(Decimal))
                Next

            Catch ex As Exception
                Throw New Exception(String.Format("LoadTable: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Se formatea el Grid.
        ''' </summary>
        Private Sub FormatTable()
            Try
                ' The grid is bound to the dtDiot created by LoadTable. Later assignments to
                ' dtDiot in the search and generate threads do not change this binding themselves.
                Me.DIOTGridControl.DataSource = dtDiot

                ' The first column shows a row count in the footer. This index lookup assumes
                ' ColumnsDIOT supplies at least one column.
                DIOTGridView.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

                For Each item In ColumnsDIOTIImpuestos

                    ' Each tax column shows cell values as currency with no decimals ("C0"), while
                    ' its footer sum uses "{0:C}", which keeps the culture's default number of
                    ' decimals.
                    DIOTGridView.Columns(item.ToUpper()).DisplayFormat.FormatString = "C0"
                    DIOTGridView.Columns(item.ToUpper()).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    DIOTGridView.Columns(item.ToUpper()).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    DIOTGridView.Columns(item.ToUpper()).SummaryItem.DisplayFormat = "{0:C}"

                Next

            Catch ex As Exception
                Throw New Exception(String.Format("FormatTable: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Genera el archivo Batch con sus extensión.
        ''' </summary>
        ''' <param name="FilePath">Ruta para generar el archivo txt.</param>
        Private Sub SaveBatch(FilePath As String)
            Try
                ' Sends LOAD and then SHOWSPLASH, with a wait message, to the registered handler
                ' before the file is opened.
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Generando archivo batch"})

                ' This StreamWriter constructor overwrites an existing file at FilePath rather
                ' than appending to it.
                Using strWriter As New IO.StreamWriter(FilePath)
                    For Each row As DataRow In dtDiot.Rows
                        ' Rows for which ClearLine returns False are left out of the file.
                        If ClearLine(row) Then
                            ' Each value is converted with ToString, pipe-joined, and given a
                            ' closing pipe: a row holding "A", "B" and 10 is written as "A|B|10|".
                            ' A DBNull value becomes an empty field, and Decimal text follows the
                            ' current culture.
                            Dim temp As String = String.Join("|", row.ItemArray)
                            temp = String.Format("{0}|", temp)
                            strWriter.WriteLine(temp)
                        End If
                    Next
                End Using

                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Archivo guardado correctamente"})
            Catch ex As Exception
                ' Failures are sent as an ERROR event prefixed with "SaveBatch" instead of being
                ' thrown, because this method runs inside the handed-off thread.
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("SaveBatch: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>Includes or excludes the selected imports of the foreign trade grid from the return (their Aplica).</summary>
        Private Sub IncludeCESimpleButton_Click(sender As Object, e As EventArgs) Handles IncludeCESimpleButton.Click
            SetAplicaComercioExterior(True)
        End Sub

        Private Sub ExcludeCESimpleButton_Click(sender As Object, e As EventArgs) Handles ExcludeCESimpleButton.Click
            SetAplicaComercioExterior(False)
        End Sub

        Private Sub SetAplicaComercioExterior(ByVal value As Boolean)
            ' Writes the Boolean to the Aplica cell of every selected row with a non-negative
            ' handle. This runs directly in the click handler, with no background thread. With no
            ' selection nothing changes.
            For Each handle As Integer In ComercioExteriorGridView.GetSelectedRows()
                If handle >= 0 Then ComercioExteriorGridView.SetRowCellValue(handle, "Aplica", value)
            Next
        End Sub

    End Class
End Namespace
