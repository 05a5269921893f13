' A settings form that shows one general configuration record in its editors and writes the
' editors back into that record on save. Load runs LoadConfiguration, which reads the stored
' record or starts an empty one. It splits the comma-joined XML import paths into three boxes,
' fills the import-source combo from an enum and binds a fixed list of import layouts. Save
' rebuilds the record from the editors. If the stored date type differs from the selected one and
' the user agrees, ChangegMaestra first rewrites every gMaestra record. The generalConfigInfo
' field is shared by load, save and that rewrite, and the folder buttons share GetPath.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports DevExpress.XtraEditors.Controls

Public Class xGDC140010

    ''' <summary>
    ''' This is loaded on form Load. When no config is stored, a new one is created on load and the
    ''' save stores it.
    ''' </summary>
    Private generalConfigInfo As CLS_GeneralConfigInfo

    Private Sub xGDC140010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The status bar caption shows the form's Name property, so the caption matches the
            ' designer name of this form.
            FormNameBarStaticItem.Caption = Me.Name

            Call LoadConfiguration()
        Catch ex As Exception
            ' A failure anywhere in loading is reported with its stack trace, and the form still
            ' opens with whatever editors were filled before the error.
            MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        ' bEnableEvents is cleared for the whole save and restored in Finally, so a second click
        ' while a save is running does nothing.
        If bEnableEvents = True Then
            bEnableEvents = False
            Try
                SetProgramMessage("Guardando informacion")
                Dim CLS_GeneralConfigBAL As New CLS_GeneralConfigBAL

                ' If load left no record, a fresh one is built here so the assignments below
                ' always have a target.
                If generalConfigInfo Is Nothing Then
                    generalConfigInfo = New CLS_GeneralConfigInfo
                End If

                Dim bCambio As Boolean = False

                'comparar el campo tipo de fecha nuevo contra el almacenado actualmente
                Dim configSave As CLS_GeneralConfigInfo = CLS_GeneralConfigBAL.GetGeneralConfig
                If Not configSave Is Nothing Then
                    ' A stored record with no date type never prompts, so the first save of a date
                    ' type stores it without rewriting any records.
                    If Not String.IsNullOrEmpty(configSave.TipoFecha) Then
                        If Not String.Equals(configSave.TipoFecha, TipoFechaComboBoxEdit.SelectedItem.ToString) Then
                            Dim ans As MsgBoxResult = MessageBox.Show("Se ha modificado la forma en que se almacenan los comprobantes, esto afectará la forma en que serán mostrados durante su visualización. ¿Desea continuar?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If ans = MsgBoxResult.Yes Then
                                bCambio = True
                            Else
                                ' Answering No leaves the save before anything is written; the
                                ' Finally block still runs, so bEnableEvents and the status
                                ' message are reset.
                                Exit Sub
                            End If
                        End If
                    End If
                End If
                If bCambio = True Then
                    ' This must run before TipoFecha is assigned further down. ChangegMaestra
                    ' compares generalConfigInfo.TipoFecha with the combo, so assigning first
                    ' would make them equal and skip the rewrite. If the rewrite throws, the Catch
                    ' below runs and Save is never reached.
                    Call ChangegMaestra()
                End If

                generalConfigInfo.ImportErrorPath = Me.ImportErrorPathButtonEdit.Text
                generalConfigInfo.ImportProcesedPath = Me.ImportProcesedPathButtonEdit.Text
                ' The three XML folders are stored as one comma-joined string, for example
                ' "C:\a,C:\b,C:\c". LoadConfiguration reads positions 0, 1 and 2 of a comma split,
                ' so this order must match those indexes.
                generalConfigInfo.ImportXmlPath = ImportXmlPathButtonEdit.Text + "," + ImportXMLRecibidasTextEdit.Text + "," + ImportXMLRecibosTextEdit.Text
                generalConfigInfo.CtaIvaXCobrar = CtaIvaXCobrarTextEdit.Text
                generalConfigInfo.CtaIvaXPagar = CtaIvaXPagarTextEdit.Text
                generalConfigInfo.TipoFecha = CStr(TipoFechaComboBoxEdit.SelectedItem)
                generalConfigInfo.MostrarImpuestos = Check_Impuestos.Checked
                generalConfigInfo.MostrarImpuestosDet = Check_ImpuestosDetalles.Checked
                generalConfigInfo.MostrarImpuestosSum = Check_ImpuestosSum.Checked
                ' The index is stored, not the text; the combo's items are the enum names in the
                ' order LoadConfiguration added them.
                generalConfigInfo.ImportSource = ImportSourceComboBoxEdit.SelectedIndex
                generalConfigInfo.AutoImportClient = ClienteCheckEdit.Checked
                generalConfigInfo.AutoImportSupplier = ProveedorCheckEdit.Checked
                generalConfigInfo.AutoImportTrabajador = TrabajadorCheckEdit.Checked
                generalConfigInfo.AutoImportProducts = ProductoCheckEdit.Checked
                generalConfigInfo.AutoImportSupplierProducts = ProdProveedorCheckEdit.Checked
                generalConfigInfo.AutoImportTrabajadorProducts = ProdTrabajadorCheckEdit.Checked
                generalConfigInfo.ImportarEspirit = chkImportarEspirit.Checked
                generalConfigInfo.IDProyEspirit = txtIDProyEspirit.Text.Trim
                generalConfigInfo.ExportNameFormat = Me.ExportCustomNameButtonEdit.Text.Trim
                generalConfigInfo.ValidarEstatusSAT = Me.ChkEValidarEstatusSAT.Checked
                ' An empty lookup is saved as 0, which is the Id of the "Default" row built in
                ' LoadConfiguration.
                generalConfigInfo.LayoutToUse = CType(If(Me.LayoutImportLookUpEdit.EditValue IsNot Nothing, Me.LayoutImportLookUpEdit.EditValue, 0), Integer)
                generalConfigInfo.EstadoDeCuentaCombustible = Me.EstadoDeCuentaCombustibleCheckEdit.Checked

                CLS_GeneralConfigBAL.Save(generalConfigInfo)
                MessageBox.Show("Configuración actualizada.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                SetProgramMessage("")
            End Try
        End If
    End Sub

    Private Sub ChangegMaestra()
        Try
            ' Nothing is rewritten when there is no record to compare against.
            If generalConfigInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.TipoFechaComboBoxEdit.SelectedItem.ToString) Then
                ' An unset date type becomes "", so any non-empty selection counts as different
                ' and triggers the rewrite.
                If String.IsNullOrEmpty(generalConfigInfo.TipoFecha) Then
                    generalConfigInfo.TipoFecha = ""
                End If
                If String.Equals(generalConfigInfo.TipoFecha, Me.TipoFechaComboBoxEdit.SelectedItem.ToString) = False Then
                    'Cambiar el tipo de fecha
                    Dim oDT As New List(Of CLS_gMaestraInfo)
                    Dim oBAL As New CLS_gMaestraBAL
                    ' Every gMaestra record is loaded at once and then rewritten one at a time
                    ' with the new date type.
                    oDT = oBAL.GetEntityObjects
                    Dim processed As Integer = 0

                    ' The wait form is only opened if none is showing, which avoids opening a
                    ' second one.
                    If Not SplashScreenManager1.IsSplashFormVisible Then
                        SplashScreenManager1.ShowWaitForm()
                    End If
                    SplashScreenManager1.SetWaitFormCaption("Espere un momento por favor...")
                    SplashScreenManager1.SetWaitFormDescription("Actualizando información de comprobantes.")
                    For Each oInfo As CLS_gMaestraInfo In oDT
                        processed += 1
                        ' The text counts up per record, for example "Actualizando información de
                        ' comprobantes: 3 de 120".
                        SplashScreenManager1.SetWaitFormDescription($"Actualizando información de comprobantes: {processed} de {oDT.Count}")
                        ' An exception on any record ends the loop, so records already processed
                        ' keep the new date type.
                        oBAL.CambiarTipoFecha(oInfo, Me.TipoFechaComboBoxEdit.SelectedItem.ToString)
                    Next
                End If
            End If
        Catch ex As Exception
            ' Throw without an argument passes the original exception and stack trace on to the
            ' save's Catch.
            Throw
        Finally
            ' The wait form is closed here whether the rewrite finishes or throws, and errors are
            ' passed back to the save.
            XtraProgressControl1.Visible = False
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three folder boxes. The sender is the button edit that was clicked, so
    ''' the chosen folder goes into that box.
    ''' </summary>
    Private Sub ImportErrorPathButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportProcesedPathButtonEdit.ButtonClick, ImportErrorPathButtonEdit.ButtonClick, ImportXmlPathButtonEdit.ButtonClick
        Dim path As String = Me.GetPath
        If path IsNot Nothing Then TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = path
    End Sub

    Private Sub Check_Impuestos_CheckedChanged(sender As Object, e As EventArgs) Handles Check_Impuestos.CheckedChanged
        ' Turning the tax display off clears both sub-options. Turning it on picks the summary
        ' view by default, and that in turn fires the summary handler, which clears the detail
        ' view.
        If Check_Impuestos.Checked = False Then
            Check_ImpuestosDetalles.Checked = False
            Check_ImpuestosSum.Checked = False
        Else
            Check_ImpuestosSum.Checked = True
        End If
    End Sub

    Private Sub Check_ImpuestosSum_CheckedChanged(sender As Object, e As EventArgs) Handles Check_ImpuestosSum.CheckedChanged
        ' Summary and detail are kept mutually exclusive: checking one unchecks the other.
        ' Unchecking either one changes nothing.
        If Check_ImpuestosSum.Checked = True Then
            Check_ImpuestosDetalles.Checked = False
        End If
    End Sub

    Private Sub Check_ImpuestosDetalles_CheckedChanged(sender As Object, e As EventArgs) Handles Check_ImpuestosDetalles.CheckedChanged
        ' During load the flags are set in the order main, summary, detail. So a record with both
        ' summary and detail set ends up showing only detail, because this handler clears summary
        ' last.
        If Check_ImpuestosDetalles.Checked = True Then
            Check_ImpuestosSum.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same folder picker as the other path boxes, handled separately for the received-XML box.
    ''' </summary>
    Private Sub ImportXMLRecibidasTextEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ImportXMLRecibidasTextEdit.ButtonClick
        Dim path As String = Me.GetPath
        If path IsNot Nothing Then TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = path
    End Sub

    Private Sub ImportXMLRecibosTextEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ImportXMLRecibosTextEdit.ButtonClick
        Dim path As String = Me.GetPath
        If path IsNot Nothing Then TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = path
    End Sub

    Private Sub ExportCustomNameButtonEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ExportCustomNameButtonEdit.ButtonClick
        Try
            ' The dataset is built only so its header table's columns can be offered to the
            ' name-format dialog.
            Dim bookDataset As New CLS_BookDataset("gMaestra", "1<0")
            Dim columnsCollection As Data.DataColumnCollection = Nothing
            If bookDataset IsNot Nothing Then
                columnsCollection = bookDataset.HeaderTable.Columns
            End If

            Using nameFormatForm As New xGDC270010
                nameFormatForm.ColumnsCollection = columnsCollection
                nameFormatForm.NameFormat = Me.ExportCustomNameButtonEdit.Text
                ' The result is copied back after the dialog closes whatever button closed it, so
                ' the box always takes the dialog's current NameFormat.
                nameFormatForm.ShowDialog()
                ExportCustomNameButtonEdit.Text = nameFormatForm.NameFormat
            End Using
        Catch ex As Exception
            MessageBox.Show($"ExportCustomNameButtonEdit_ButtonClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub LoadConfiguration()
        Dim generalConfigBAL As New CLS_GeneralConfigBAL
        ' A missing stored record is replaced by an empty one, so the editors are filled with
        ' defaults and the next save creates the record.
        generalConfigInfo = generalConfigBAL.GetGeneralConfig()
        If generalConfigInfo Is Nothing Then
            generalConfigInfo = New CLS_GeneralConfigInfo
        End If
        If Not generalConfigInfo Is Nothing Then
            'Preparar los directorios de importacion
            Dim ImportXmlPath As String = ""
            Dim ImportXmlRecibidas As String = ""
            Dim ImportXmlRecibos As String = ""

            ' Each segment is read in its own Try. A stored value with fewer parts, such as "A,B",
            ' fills the first two boxes and leaves the third empty, and a missing path leaves all
            ' three empty.
            Try
                ImportXmlPath = generalConfigInfo.ImportXmlPath.Split(CChar(","))(0)
            Catch ex As Exception

            End Try

            Try
                ImportXmlRecibidas = generalConfigInfo.ImportXmlPath.Split(CChar(","))(1)
            Catch ex As Exception

            End Try

            Try
                ImportXmlRecibos = generalConfigInfo.ImportXmlPath.Split(CChar(","))(2)

            Catch ex As Exception

            End Try

            'Agregar los orígenes de importación admitidos
            Try
                ' Enum names are appended in declaration order, and their positions are the
                ' indexes stored as ImportSource.
                Dim affinityChangeType = [Enum].GetNames(GetType(CLS_GeneralConfigInfo.OriginImportSource))
                If affinityChangeType IsNot Nothing AndAlso affinityChangeType.Length > 0 Then
                    For Each import As String In affinityChangeType
                        ImportSourceComboBoxEdit.Properties.Items.Add(import)
                    Next
                End If
            Catch ex As Exception

            End Try
            With generalConfigInfo
                Me.ImportErrorPathButtonEdit.Text = .ImportErrorPath
                Me.ImportProcesedPathButtonEdit.Text = .ImportProcesedPath
                Me.ImportXmlPathButtonEdit.Text = ImportXmlPath
                Me.ImportXMLRecibidasTextEdit.Text = ImportXmlRecibidas
                Me.ImportXMLRecibosTextEdit.Text = ImportXmlRecibos
                Me.CtaIvaXPagarTextEdit.Text = .CtaIvaXPagar
                Me.CtaIvaXCobrarTextEdit.Text = .CtaIvaXCobrar
                Me.TipoFechaComboBoxEdit.SelectedItem = .TipoFecha
                Me.Check_Impuestos.Checked = .MostrarImpuestos
                Me.Check_ImpuestosSum.Checked = .MostrarImpuestosSum
                Me.Check_ImpuestosDetalles.Checked = .MostrarImpuestosDet
                ' DBNull values fall back to index 0 here and to False or "" in the lines below,
                ' so an unset field shows a default instead of failing.
                Me.ImportSourceComboBoxEdit.SelectedIndex = IIf(Not IsDBNull(.ImportSource), .ImportSource, 0)
                Me.ClienteCheckEdit.Checked = IIf(IsDBNull(.AutoImportClient), False, .AutoImportClient)
                Me.ProveedorCheckEdit.Checked = IIf(IsDBNull(.AutoImportSupplier), False, .AutoImportSupplier)
                Me.TrabajadorCheckEdit.Checked = IIf(IsDBNull(.AutoImportTrabajador), False, .AutoImportTrabajador)
                Me.ProductoCheckEdit.Checked = IIf(IsDBNull(.AutoImportProducts), False, .AutoImportProducts)
                Me.ProdProveedorCheckEdit.Checked = IIf(IsDBNull(.AutoImportSupplierProducts), False, .AutoImportSupplierProducts)
                Me.ProdTrabajadorCheckEdit.Checked = IIf(IsDBNull(.AutoImportTrabajadorProducts), False, .AutoImportTrabajadorProducts)
                Me.chkImportarEspirit.Checked = CBool(IIf(IsDBNull(.ImportarEspirit), False, .ImportarEspirit))
                txtIDProyEspirit.Text = IIf(IsDBNull(.IDProyEspirit), "", .IDProyEspirit)

                Me.ExportCustomNameButtonEdit.Text = IIf(IsDBNull(.ExportNameFormat), "", .ExportNameFormat)
                Me.ChkEValidarEstatusSAT.Checked = IIf(IsDBNull(.ValidarEstatusSAT), False, .ValidarEstatusSAT)

                Me.EstadoDeCuentaCombustibleCheckEdit.Checked = IIf(IsDBNull(.EstadoDeCuentaCombustible), False, .EstadoDeCuentaCombustible)

                ' The layout list is fixed in code. The Id column is the value stored in
                ' LayoutToUse, and Nombre is what the lookup shows.
                Dim dtLayouts As New DataTable
                dtLayouts.Columns.Add("Id", GetType(Integer))
                dtLayouts.Columns.Add("Nombre", GetType(String))
                dtLayouts.Columns.Add("Descripción", GetType(String))
                dtLayouts.Rows.Add(0, "Default", "Layout estándar, incluye los campos básicos de un CFDI")
                dtLayouts.Rows.Add(1, "Layout v2", "Layout basado en el estándar, incluye los campos: Descuento, TasaIva")
                dtLayouts.Rows.Add(2, "Layout Grupo Delta", "Layout basado en el estándar, incluye 10 campos de observaciones y 10 campos extranumericos")
                LayoutImportLookUpEdit.Properties.DataSource = dtLayouts
                LayoutImportLookUpEdit.Properties.ValueMember = "Id"
                LayoutImportLookUpEdit.Properties.DisplayMember = "Nombre"
                LayoutImportLookUpEdit.Properties.BestFitMode = BestFitMode.BestFitResizePopup
                ' The drop-down is as tall as the row count, so all three layouts show without
                ' scrolling.
                LayoutImportLookUpEdit.Properties.DropDownRows = dtLayouts.Rows.Count
                LayoutImportLookUpEdit.Properties.SearchMode = SearchMode.AutoComplete
                ' Column 1 is Nombre, so typing in the lookup matches layout names.
                LayoutImportLookUpEdit.Properties.AutoSearchColumnIndex = 1
                ' The stored Id picks the matching row.
                LayoutImportLookUpEdit.EditValue = .LayoutToUse
            End With

            ' If the stored date type is empty or not in the combo's list, the first item is
            ' selected, so save always has a date type to compare and store.
            If Me.TipoFechaComboBoxEdit.SelectedItem = Nothing Then
                TipoFechaComboBoxEdit.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Function GetPath() As String
        Try
            ' A folder is returned only when the dialog closes with OK and has a selected path.
            If Me.FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(Me.FolderBrowserDialog1.SelectedPath) Then
                Return Me.FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            ' Dialog errors are shown with their stack trace, and the method then returns Nothing,
            ' as it does on a cancel.
            MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' Nothing is returned when no folder path is chosen, and the calling button edit then keeps
        ' its text.
        Return Nothing
    End Function

End Class
