' Collects a caller-supplied list of invoice records, lets the user pick or create a named group
' for the processing month and year, remove invoices from the grid, and save the rest into that
' group. The caller must set gMaestraList, MesProceso and AnioProceso before showing the form,
' because Load binds the grid to that list and filters group names by that period. Save inserts
' each grid invoice that the chosen group does not yet hold. It then calls Delete for the invoices
' the user removed, and closes the form. Event handlers show any failure in a message box.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.WinForms

Public Class GroupCreationForm

    Private GruposNombreId As Integer = 0
    ''' <summary>
    ''' Rows the user removed from the grid. Load creates the list, and Delete reads it only after a
    ''' successful Save.
    ''' </summary>
    Dim BorradosgMaestra As List(Of CLS_gMaestraInfo)
    ''' <summary>
    ''' Save writes entries only while this is Nothing. If a caller presets it, Save does nothing
    ''' after the period check: no message, no Delete and no close.
    ''' </summary>
    Private m_GrupoComprobanteInfo As CLS_GruposComprobantesInfo

    Property GruposComprobantesInfo() As CLS_GruposComprobantesInfo
        Get
            Return Me.m_GrupoComprobanteInfo
        End Get
        Set(ByVal Value As CLS_GruposComprobantesInfo)
            Me.m_GrupoComprobanteInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the same list object the grid is bound to. Removing an item here and refreshing the
    ''' grid keeps both in step. Save reads its Count and first item without a null check.
    ''' </summary>
    Private m_gMaestraList As List(Of CLS_gMaestraInfo)

    Public Property gMaestraList() As List(Of CLS_gMaestraInfo)
        Get
            Return m_gMaestraList
        End Get
        Set(ByVal Value As List(Of CLS_gMaestraInfo))
            m_gMaestraList = Value
        End Set
    End Property


    Private m_mesProceso As Integer

    Public Property MesProceso() As Integer
        Get
            Return m_mesProceso
        End Get
        Set(ByVal Value As Integer)
            m_mesProceso = Value
        End Set
    End Property


    Private m_AnioProceso As Integer

    Public Property AnioProceso() As Integer
        Get
            Return m_AnioProceso
        End Get
        Set(ByVal Value As Integer)
            m_AnioProceso = Value
        End Set
    End Property

    ''' <summary>
    ''' BorradosgMaestra is created before anything else, so the delete button and Delete always
    ''' find a list.
    ''' </summary>
    Private Sub GroupCreationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.FormNameBarStaticItem.Caption = Me.Name
            BorradosgMaestra = New List(Of CLS_gMaestraInfo)()
            Me.LoadData()
            LoadNombres()
            Me.PeriodoLabelControl.Text = "Grupos del Periodo:   Mes: " & MesProceso() & " Anio: " & Me.AnioProceso()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Save rethrows every failure with only its message, and the message is shown here.
    ''' </summary>
    Private Sub SaveBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the book form for "gGruposNombre" so the user can create a group name. The book's last
    ''' assigned document number is then taken as the new group's id.
    ''' </summary>
    Private Sub AddSimpleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSimpleButton.Click
        Try
            Dim LocalBook As New CLS_Book
            Dim LocalBookInfo As CLS_BookInfo

            LocalBookInfo = LocalBook.GetBook("gGruposNombre")
            Using cForm As New eBook.CompanyInfoForm
                cForm.BookId = LocalBookInfo.Id
                cForm.ShowDialog(Me)
            End Using

            Dim LastAssignedDocumentNumber As Integer = LocalBook.GetLastAssignedDocumentNumber("gGruposNombre")
            Dim compañiaDAL = New CLS_GruposNombresBAL

            Dim compañia = New CLS_GruposNombresInfo()
            compañia = compañiaDAL.GetEntityObjects(LastAssignedDocumentNumber)

            If Not compañia Is Nothing Then
                ' A new group with month or year 0 is stamped with the current period, for example
                ' 3 and 2021. Without this, LoadNombres, which filters by period, would not list
                ' it.
                If compañia.MesGrupo = 0 Or compañia.AnioGrupo = 0 Then
                    compañiaDAL.GrabaMesAnioGrupo(LastAssignedDocumentNumber, MesProceso, AnioProceso)
                End If
            End If

            LoadNombres()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the description of the group picked in the lookup.
    ''' </summary>
    Private Sub NombreTextEdit_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NombreTextEdit.EditValueChanged
        If Not NombreTextEdit.GetSelectedDataRow Is Nothing Then
            Dim gNombresInfo As CLS_GruposNombresInfo = DirectCast(NombreTextEdit.GetSelectedDataRow(), CLS_GruposNombresInfo)
            Me.DescripcionMemoEdit.Text = gNombresInfo.Descripcion
        End If
    End Sub

    ''' <summary>
    ''' Removes the focused invoice only from memory and the grid. The group entry is deleted from
    ''' storage later, when Delete runs after Save.
    ''' </summary>
    Private Sub DeleteRepositoryItemButtonEdit_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles DeleteRepositoryItemButtonEdit.ButtonClick
        If Not GridView1.GetFocusedRow Is Nothing Then
            Dim gMaestraInfo As CLS_gMaestraInfo = DirectCast(GridView1.GetFocusedRow(), CLS_gMaestraInfo)
            BorradosgMaestra.Add(gMaestraInfo)
            m_gMaestraList.Remove(gMaestraInfo)
            Me.GridControl1.RefreshDataSource()
        End If
    End Sub

    ''' <summary>
    ''' Fills the lookup with the groups of MesProceso and AnioProceso only.
    ''' </summary>
    Private Sub LoadNombres()
        Dim compañiaDAL = New CLS_GruposNombresBAL

        Dim compañiaList = compañiaDAL.GetEntityObjects(MesProceso, AnioProceso)

        Me.NombreTextEdit.Properties.DataSource = compañiaList
    End Sub

    ''' <summary>
    ''' The grid is bound only when the list has items, and then group headers are expanded.
    ''' </summary>
    Private Sub LoadData()
        If Not m_gMaestraList Is Nothing AndAlso Me.m_gMaestraList.Count > 0 Then
            GridControl1.DataSource = Me.m_gMaestraList
            Me.UUIDGridColumn.BestFit()
            Me.GridView1.ExpandAllGroups()
        End If
    End Sub

    Private Sub Save()
        Try

            ' EditValue holds the selected group's id, so a group must be chosen and its id must
            ' be positive.
            If Not NombreTextEdit.GetSelectedDataRow Is Nothing AndAlso NombreTextEdit.EditValue > 0 Then
                Dim compañiaDAL = New CLS_GruposComprobantesBAL
                Dim GruposComprobante As List(Of CLS_GruposComprobantesInfo) = compañiaDAL.GetEntityObjectByGroupId(NombreTextEdit.EditValue)

                If Not GruposComprobante Is Nothing AndAlso Me.m_gMaestraList.Count > 0 Then
                    ' Only the first stored entry and the first invoice are compared. The group's
                    ' period comes from what it already holds. With every invoice deleted from the
                    ' grid there is nothing to compare.
                    If GruposComprobante(0).Año <> Me.m_gMaestraList(0).Año OrElse GruposComprobante(0).Mes <> Me.m_gMaestraList(0).Mes Then
                        Throw New Exception("Este grupo solo acepta comprobantes del mes " & GruposComprobante(0).Mes & " y año " & GruposComprobante(0).Año & "")
                    End If
                End If

                If Me.m_GrupoComprobanteInfo Is Nothing Then
                    ' Walks the grid's data source, which is m_gMaestraList minus removed rows.
                    ' ExistInGroup skips invoices whose uuid the group already has, so saving
                    ' twice does not duplicate them.
                    For Each gMaestraItem In GridControl1.DataSource
                        If Not compañiaDAL.ExistInGroup(DirectCast(gMaestraItem, CLS_gMaestraInfo).uuid, NombreTextEdit.EditValue) Then
                            Me.m_GrupoComprobanteInfo = New CLS_GruposComprobantesInfo
                            With Me.m_GrupoComprobanteInfo
                                .GruposNombreId = NombreTextEdit.EditValue
                                .gMaestraId = DirectCast(gMaestraItem, CLS_gMaestraInfo).ID
                                .UUID = DirectCast(gMaestraItem, CLS_gMaestraInfo).uuid
                                .Mes = DirectCast(gMaestraItem, CLS_gMaestraInfo).Mes
                                .Año = DirectCast(gMaestraItem, CLS_gMaestraInfo).Año
                                ' Invoices whose trimmed Origen is "Clientes" store the receiver's
                                ' RFC, and all others store the issuer's RFC. IIf evaluates both
                                ' branches.
                                .RFC = IIf(DirectCast(gMaestraItem, CLS_gMaestraInfo).Origen.ToString.Trim = "Clientes", DirectCast(gMaestraItem, CLS_gMaestraInfo).RFCReceptor, DirectCast(gMaestraItem, CLS_gMaestraInfo).RFCEmisor)
                                .Monto = DirectCast(gMaestraItem, CLS_gMaestraInfo).Total
                            End With
                            compañiaDAL.Save(Me.m_GrupoComprobanteInfo)
                        End If
                    Next

                    MessageBox.Show("Grupo grabado correctamente.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Removals are applied only after all inserts, against the same group id.
                    Delete()
                    Me.Close()
                End If
            Else
                Throw New Exception("Debe de establecer un nombre para el grupo")
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes each removed invoice by its gMaestra ID from the group selected in the lookup.
    ''' </summary>
    Private Sub Delete()
        If Not BorradosgMaestra Is Nothing AndAlso BorradosgMaestra.Count > 0 Then
            Dim compañiaDAL = New CLS_GruposComprobantesBAL
            For Each item In BorradosgMaestra
                compañiaDAL.Delete(item.ID, Me.NombreTextEdit.EditValue)
            Next
        End If
    End Sub


End Class
