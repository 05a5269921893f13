' Edits an import configuration that maps fields of a chosen virtual book (origin) onto fields of
' the gMaestra book (destination), and writes it through the import BAL. On load, the form fills
' the book and field combos. For an existing configuration it also reads the detail rows twice:
' once into dtFields, which the grid edits, and once into dtFieldsOrigen, a snapshot of what was
' stored. The add and remove buttons change only dtFields. Save validates the mapping, then either
' builds a full new record or reconciles dtFields against the stored detail, saves, and finally
' deletes the detail rows that no longer appear in the grid.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common

Public Class ImportConfigEditForm
    ''' <summary>
    ''' Tabla Fields Nuevos y/o Temporales
    ''' </summary>
    Private dtFields As DataTable
    ''' <summary>
    ''' Snapshot of the stored detail rows, taken at load. Nothing in the form edits it, so on save
    ''' it tells which pairs were already stored and supplies the IdDet of rows to delete. It stays
    ''' Nothing for a new configuration.
    ''' </summary>
    Private dtFieldsOrigen As DataTable
    Private dtgMaestraFields As DataTable
    ''' <summary>
    ''' Zero means a new configuration. A positive value is the stored configuration to load and
    ''' edit. It must be set before the form loads, because Load reads it only then.
    ''' </summary>
    Private m_IdConf As Integer
    Public Property IdConf As Integer
        Get
            Return m_IdConf
        End Get
        Set(ByVal value As Integer)
            m_IdConf = value
        End Set
    End Property
    Private Sub ImportConfigEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Books are listed first so that setting EditValue below can find the stored origin
            ' book among the combo items.
            GetBookVirtuales()
            If m_IdConf > 0 Then
                Dim oBAL As New CLS_gConf_ImportVirtualBAL
                ' Two separate reads give the grid's table and the snapshot as distinct objects,
                ' so editing dtFields leaves dtFieldsOrigen as it was stored.
                dtFields = oBAL.GetEntityObjectDETTable(m_IdConf)
                dtFieldsOrigen = oBAL.GetEntityObjectDETTable(m_IdConf)
                ' Called after the read, because for an existing configuration it only adds the ID
                ' column to the loaded table.
                loadDtFields()
                Dim oConf As New CLS_gConf_ImportVirtualInfo
                oConf = oBAL.GetEntityObject(m_IdConf)
                TextEditNombre.EditValue = oConf.Procedure_Name
                ComboBoxEditBooksVirtuales.EditValue = oConf.Origin_Book
                Dim dm As Object = ComboBoxEditBooksVirtuales.EditValue
                Dim index = ComboBoxEditBooksVirtuales.Properties.Items.IndexOf(dm)
                ' Setting the selected index raises SelectedIndexChanged, which refills the
                ' origin-field combo for this book before the first field is selected on the next
                ' line.
                ComboBoxEditBooksVirtuales.SelectedIndex = index
                ComboBoxEditFieldsVirtuales.SelectedIndex = 0
            Else
                loadDtFields()
                ' For a new configuration the first book is selected, which fills the origin-field
                ' combo through SelectedIndexChanged.
                ComboBoxEditBooksVirtuales.SelectedIndex = 0
            End If


            GridControlFields.DataSource = dtFields

            FormNameBarStaticItem.Caption = Me.Name
            GetFieldsgMaestra()
            ComboBoxEditFieldgMaestra.SelectedIndex = 0
            ' The checkmark selection over the grid view is created only once, and Remove reads
            ' the checked rows from it.
            If TempGridCheckMarksSelection Is Nothing Then TempGridCheckMarksSelection = New GridCheckMarksSelection(GridViewFields)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub SimpleButtonAgregar_Click(sender As Object, e As EventArgs) Handles SimpleButtonAgregar.Click
        Try
            ' A relation needs an origin field. Duplicate checks differ by mode. With the error
            ' box checked, the destination becomes the fixed value Errores and only one row with
            ' that destination is allowed. Otherwise each origin field may appear only once,
            ' whatever its destination: mapping origin A to UUID and then A to FECHATIMBRADO is
            ' refused.
            If Not String.IsNullOrEmpty(ComboBoxEditFieldsVirtuales.EditValue) Then

                Dim rowNew As DataRow
                Dim rows As DataRow()
                Dim fieldFieldTargetValue As String = String.Empty
                Dim fieldFieldSourcevalue As String = String.Empty
                fieldFieldTargetValue = ComboBoxEditFieldgMaestra.EditValue
                fieldFieldSourcevalue = ComboBoxEditFieldsVirtuales.EditValue
                If ErrorCheckEdit.Checked = True Then
                    fieldFieldTargetValue = "Errores"
                    ' The box is cleared after one use, so each error mapping needs it checked
                    ' again.
                    ErrorCheckEdit.Checked = False
                    rows = dtFields.Select(String.Format("Destination_Field='{0}'", fieldFieldTargetValue))
                Else
                    rows = dtFields.Select(String.Format("Origin_Field='{0}'", fieldFieldSourcevalue))
                End If


                If rows.Length = 0 Then
                    rowNew = dtFields.NewRow
                    ' ID 0 marks a row added in this form rather than loaded.
                    rowNew.Item("ID") = 0
                    rowNew.Item("Destination_Field") = fieldFieldTargetValue
                    rowNew.Item("Origin_Field") = fieldFieldSourcevalue
                    dtFields.Rows.Add(rowNew)

                Else
                    MessageBox.Show("Ya existe la relacion", "Agregar", MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show("No ha selecionado campo virtual a relacionar", "Agregar", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub SimpleButtonRemover_Click(sender As Object, e As EventArgs) Handles SimpleButtonRemover.Click
        Try
            If MessageBox.Show("¿Desea Remover Relaciones Seleccionadas?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                ' Each checked grid row is found in dtFields by its destination and origin pair,
                ' and the first match is removed.
                For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Dim rows As DataRow() = dtFields.Select(String.Format("Destination_Field='{0}' and Origin_Field='{1}'", TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView).Item("Destination_Field"), TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView).Item("Origin_Field")))
                    dtFields.Rows.Remove(rows(0))
                Next
                ' The grid is refreshed and the checkmarks cleared only after all checked rows are
                ' gone.
                GridControlFields.RefreshDataSource()
                TempGridCheckMarksSelection.ClearSelection()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ComboBoxEditBooksVirtuales_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditBooksVirtuales.SelectedIndexChanged
        Try
            Dim oBook As New CLS_BookInfo
            Dim CollBook As CLS_Template_Field_Collection
            ' The combo's text is passed to GetBook as the book key, and the book's template
            ' fields, fetched with the argument "E", are listed in tab-index order. The list is
            ' cleared first, so switching books drops the previous book's fields.
            oBook = New CLS_Book().GetBook(ComboBoxEditBooksVirtuales.EditValue)
            CollBook = CLS_Template_Field_Collection.getTemplateFields_SimpleHelp(oBook.TemplateId, "E")
            CollBook = CLS_Template_Field_Collection.SortFieldsByTabIndex(CollBook)
            ComboBoxEditFieldsVirtuales.Properties.Items.Clear()
            If Not CollBook Is Nothing AndAlso CollBook.Count > 0 Then
                For Each field As CLS_Template_Fields In CollBook
                    ComboBoxEditFieldsVirtuales.Properties.Items.Add(field.FieldName)
                Next
            Else
                MessageBox.Show("No existen datos para ser desplegados.")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub BarButtonItemGuardar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGuardar.ItemClick
        Try
            ' bEnableEvents blocks a second save while one is running. Finally sets it back to
            ' True, including after any validation that exits early.
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Dim oRelInfo As New CLS_gConf_ImportVirtualInfo()
                Dim oRelBAL As New CLS_gConf_ImportVirtualBAL()
                Dim oRelDetInfo As New CLS_gConf_ImportVirtualDETInfo
                Dim oBookInfo As New CLS_BookInfo
                Dim oBookBAL As New CLS_Book
                Dim olddRelInfo As New CLS_gConf_ImportVirtualInfo
                Dim oGeneralInfo As New CLS_GeneralConfigInfo
                Dim oGeneralBAL As New CLS_GeneralConfigBAL
                Dim server As New CLS_gMaestraInfo.FieldNames
                Dim FechaCampo As String = String.Empty
                Dim EsTimbrado = False
                Dim EsFacturacion = False
                oGeneralInfo = oGeneralBAL.GetGeneralConfig()


                '-------- VALIDACIONES DE LA CONFIGURACION --------
                If String.IsNullOrEmpty(ComboBoxEditBooksVirtuales.EditValue) Then
                    MessageBox.Show("No existen Book Virtuales a Relacionar.")
                    Exit Sub
                End If
                If String.IsNullOrEmpty(TextEditNombre.EditValue) Then
                    MessageBox.Show("No a agregado el nombre de la configuracion.")
                    Exit Sub
                End If
                If GridViewFields.RowCount = 0 Then
                    MessageBox.Show("No se han agregado relaciones ala lista.")
                    Exit Sub
                End If
                ' The name must be unused only for a new configuration, so an edited one may keep
                ' its own name.
                If Not oRelBAL.ValidarNombreExistente(TextEditNombre.EditValue) And m_IdConf = 0 Then
                    MessageBox.Show("El Nombre de la Configuracion ya esta en uso.")
                    Exit Sub
                End If
                ' Every configuration must map some origin field to the UUID destination.
                If dtFields.Select("Destination_Field='UUID'").Length = 0 Then
                    MessageBox.Show("El campo UUID de la gMaestra es obligatorio, favor de capturarlo.")
                    Exit Sub
                End If


                'ENTIDAD TIMBRADO O FACTURACION APLICADA A TODO
                If oGeneralInfo.TipoFecha = "Fecha de Timbrado" Then
                    If dtFields.Select("Destination_Field='FECHATIMBRADO'").Length = 1 Then
                        EsTimbrado = True
                    ElseIf dtFields.Select("Destination_Field='FECHAFACTURACION'").Length = 1 Then
                        EsFacturacion = True
                    End If
                    If EsFacturacion = True And EsTimbrado = False Then
                        MessageBox.Show("El campo Fecha de Timbrado de la gMaestra es obligatorio, favor de capturarlo de lo contrario cambiar a Fecha de Facturacion en la Configuracion de Zalrevik.")
                        Exit Sub
                    ElseIf EsFacturacion = False And EsTimbrado = False Then
                        MessageBox.Show("No se ha encontrado Fecha de Timbrado o Fecha de Facturacion , favor de capturar el Tipo de Fecha Configurado de Zalrevik.")
                        Exit Sub
                    End If
                Else
                    ' Mirror of the branch above with the roles swapped: FECHAFACTURACION is
                    ' required, and FECHATIMBRADO alone is refused.
                    If dtFields.Select("Destination_Field='FECHAFACTURACION'").Length = 1 Then
                        EsFacturacion = True
                    ElseIf dtFields.Select("Destination_Field='FECHATIMBRADO'").Length = 1 Then
                        EsTimbrado = True
                    End If
                    If EsTimbrado = True And EsFacturacion = False Then
                        MessageBox.Show("El campo Fecha de Facturacion de la gMaestra es obligatorio, favor de capturarlo de lo contrario cambiar a Fecha de Timbrado en la Configuracion de Zalrevik.")
                        Exit Sub
                    ElseIf EsTimbrado = False And EsFacturacion = False Then
                        MessageBox.Show("No se ha encontrado Fecha de Timbrado o Fecha de Facturacion , favor de capturar el Tipo de Fecha Configurado de Zalrevik.")
                        Exit Sub
                    End If
                End If

                '-------------NUEVO------------
                If m_IdConf = 0 Then
                    ' A new record takes gMaestra as destination, with both book ids from GetBook.
                    ' Every grid row becomes one detail, and no stored ids are involved.
                    oBookInfo = oBookBAL.GetBook("gMaestra")
                    oRelInfo.Destination_Book = "gMaestra"
                    oRelInfo.Book_ID_Destino = oBookInfo.Id
                    oBookInfo = oBookBAL.GetBook(ComboBoxEditBooksVirtuales.EditValue)
                    oRelInfo.Origin_Book = ComboBoxEditBooksVirtuales.EditValue
                    oRelInfo.Book_ID_Origin = oBookInfo.Id
                    oRelInfo.Procedure_Name = TextEditNombre.EditValue
                    oRelInfo.Detalle = New List(Of CLS_gConf_ImportVirtualDETInfo)
                    For Each RowNew As DataRow In dtFields.Rows
                        oRelDetInfo = New CLS_gConf_ImportVirtualDETInfo
                        oRelDetInfo.Destination_Field = RowNew("Destination_Field")
                        oRelDetInfo.Origin_Field = RowNew("Origin_Field")
                        oRelInfo.Detalle.Add(oRelDetInfo)
                    Next
                Else
                    ' Stored detail rows are matched to the grid by Destination_Field and
                    ' Origin_Field. A matched row is kept. A row with no match is collected in
                    ' olddRelInfo for deletion.
                    oRelInfo = oRelBAL.GetEntityObject(m_IdConf)
                    ' The origin book and name may have changed in the form, so they overwrite the
                    ' values on the reloaded record.
                    oBookInfo = oBookBAL.GetBook(ComboBoxEditBooksVirtuales.EditValue)
                    oRelInfo.Origin_Book = ComboBoxEditBooksVirtuales.EditValue
                    oRelInfo.Book_ID_Origin = oBookInfo.Id
                    oRelInfo.Procedure_Name = TextEditNombre.EditValue
                    olddRelInfo.Detalle = New List(Of CLS_gConf_ImportVirtualDETInfo)
                    For Each rowolds As CLS_gConf_ImportVirtualDETInfo In oRelInfo.Detalle
                        Dim rows As DataRow() = dtFields.Select(String.Format("Destination_Field='{0}' and Origin_Field='{1}'", rowolds.Destination_Field, rowolds.Origin_Field))
                        If rows.Length > 0 Then
                            rowolds.Origin_Field = rows(0)("Origin_Field").ToString
                        Else
                            olddRelInfo.Detalle.Add(rowolds)
                        End If
                    Next

                    'ELIMINAMOS LOS DETALLES QUE EXISTIAN CONTRA LO QUE NOS PIDEN AHORA
                    For Each deleteDet As CLS_gConf_ImportVirtualDETInfo In olddRelInfo.Detalle
                        ' The unmatched detail is dropped from the record to be saved. Its IdDet
                        ' is taken from the snapshot, so DeleteDET can target it after Save.
                        oRelInfo.Detalle.Remove(deleteDet)

                        'buscamos el id para eliminar ese detalle
                        Dim rows As DataRow() = dtFieldsOrigen.Select(String.Format("Destination_Field='{0}' and Origin_Field='{1}'", deleteDet.Destination_Field, deleteDet.Origin_Field))
                        If rows.Length > 0 Then
                            deleteDet.Id = rows(0)("IdDet")
                        End If

                    Next

                    'VALIDAMOS SI EXISTE EL CAMPO O NO, PARA AGREGARLO
                    For Each RowNew As DataRow In dtFields.Rows
                        ' A row is added only when the store has no detail for that destination
                        ' and origin pair. Rows that already exist were kept in the loop above.
                        oRelDetInfo = oRelBAL.GetEntityObjectDET(m_IdConf, RowNew("Destination_Field"))
                        ' Example: the stored pair UUID/A is edited to UUID/B. The pair UUID/B is
                        ' not in the snapshot, so a new detail is added. UUID/A was placed in
                        ' olddRelInfo above and is deleted after Save.
                        If oRelDetInfo Is Nothing OrElse dtFieldsOrigen.Select(String.Format("Destination_Field='{0}' and Origin_Field='{1}'", RowNew("Destination_Field"), RowNew("Origin_Field"))).Length = 0 Then
                            oRelDetInfo = New CLS_gConf_ImportVirtualDETInfo
                            oRelDetInfo.Destination_Field = RowNew("Destination_Field")
                            oRelDetInfo.Origin_Field = RowNew("Origin_Field")
                            oRelInfo.Detalle.Add(oRelDetInfo)
                        End If
                    Next
                End If

                ' A new record carries zero here, and an edited one its loaded id, whatever id
                ' GetEntityObject returned.
                oRelInfo.Id = m_IdConf
                oRelBAL.Save(oRelInfo)
                'SI EL DETALLE OLD NO ES NULO O SI TIENE ELEMENTOS OSEA SI SE BORRO ALGUN CAMPO EN LA RELACION
                If Not olddRelInfo.Detalle Is Nothing AndAlso olddRelInfo.Detalle.Count > 0 Then

                    'ELIMINAMOS LOS DETALLES QUE NO SE SEGUIRAN USANDO
                    For Each DetInfo As CLS_gConf_ImportVirtualDETInfo In olddRelInfo.Detalle
                        oRelBAL.DeleteDET(m_IdConf, DetInfo.Id)
                    Next
                End If
                MessageBox.Show("Datos Guardados.")
                ' m_IdConf is not updated after saving a new record, so disabling the button keeps
                ' this form from saving the same configuration again as new.
                BarButtonItemGuardar.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Errors are shown to the user here, and the gMaestra list stays empty.
    ''' </summary>
    Private Sub GetFieldsgMaestra()
        Try

            Dim CollBook As CLS_Template_Field_Collection
            Dim oBook As New CLS_BookInfo
            Dim oBookBAL As New CLS_Book
            ' Destination fields come from the gMaestra book's template, fetched and sorted the
            ' same way as the origin fields.
            oBook = oBookBAL.GetBook("gMaestra")
            CollBook = CLS_Template_Field_Collection.getTemplateFields_SimpleHelp(oBook.TemplateId, "E")
            CollBook = CLS_Template_Field_Collection.SortFieldsByTabIndex(CollBook)
            If Not CollBook Is Nothing AndAlso CollBook.Count > 0 Then
                For Each field As CLS_Template_Fields In CollBook
                    ComboBoxEditFieldgMaestra.Properties.Items.Add(field.FieldName)
                Next
            Else
                MessageBox.Show("No existen datos para ser desplegados.")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub GetBookVirtuales()
        Try

            Dim oBookBAL As New CLS_BookVirtual
            Dim dtBooksVirtuales As DataTable = oBookBAL.GetSimpleHelpTable
            If Not dtBooksVirtuales Is Nothing AndAlso dtBooksVirtuales.Rows.Count > 0 Then
                For Each rowBook As DataRow In dtBooksVirtuales.Rows
                    ' The second column of the help table is the text listed here and later passed
                    ' to GetBook as the book key.
                    ComboBoxEditBooksVirtuales.Properties.Items.Add(rowBook(1).ToString)
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub loadDtFields()
        ' A new configuration gets an empty table with the three columns the grid and save code
        ' read. An existing one already holds the loaded columns, and only ID is added. Adding it
        ' to a table that already had an ID column would throw.
        If m_IdConf = 0 Then
            dtFields = New DataTable
            dtFields.TableName = "Fields"
            dtFields.Columns.Add("ID")
            dtFields.Columns.Add("Destination_Field")
            dtFields.Columns.Add("Origin_Field")
        Else
            dtFields.Columns.Add("ID")
        End If
    End Sub
End Class
