Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBOOK.Forms
    ''' <summary>
    ''' Shows a subset's rows in a grid. A subset over a book can be edited there (when it allows it)
    ''' and its changes are written back to the book; a subset over a report is read-only.
    ''' </summary>
    Public Class xEBC560013
        Inherits eBookGeneralRibbonForm

        ''' <summary>
        ''' Set once by the constructor; its source type and Allow flags decide what the grid and
        ''' the ribbon permit.
        ''' </summary>
        Private ReadOnly m_Subset As CLS_SubsetInfo
        ''' <summary>
        ''' Set only for subsets over a book and Nothing for a report, which is how Save and
        ''' FormClosing tell there is nothing to write back.
        ''' </summary>
        Private m_BookDataset As CLS_BookDataset

        ''' <summary>True: the user may move and resize columns, and the layout is kept for the next time.</summary>
        Public Property AllowEditLayout As Boolean
        ''' <summary>Parameters of the subset's report.</summary>
        Public Property Parameters As Hashtable

        Friend WithEvents SubsetGridControl As GridControl
        Friend WithEvents SubsetGridView As GridView
        Friend WithEvents SaveBarButtonItem As BarButtonItem
        Friend WithEvents RefreshBarButtonItem As BarButtonItem
        Friend WithEvents ExcelBarButtonItem As BarButtonItem
        Friend WithEvents CloseBarButtonItem As BarButtonItem

        Public Sub New(ByVal Subset As CLS_SubsetInfo)
            MyBase.New()
            m_Subset = Subset
            SubsetGridControl = New GridControl With {.Dock = DockStyle.Fill, .Name = "SubsetGridControl"}
            SubsetGridView = New GridView() With {.Name = "SubsetGridView"}
            SubsetGridControl.MainView = SubsetGridView
            SubsetGridControl.ViewCollection.Add(SubsetGridView)
            ClientPanel.Controls.Add(SubsetGridControl)

            SaveBarButtonItem = New BarButtonItem With {.Caption = "Guardar", .Name = "SaveBarButtonItem"}
            RefreshBarButtonItem = New BarButtonItem With {.Caption = "Actualizar", .Name = "RefreshBarButtonItem"}
            ExcelBarButtonItem = New BarButtonItem With {.Caption = "Excel", .Name = "ExcelBarButtonItem"}
            CloseBarButtonItem = New BarButtonItem With {.Caption = "Cerrar", .Name = "CloseBarButtonItem"}
            RibbonControl.Items.AddRange(New BarItem() {SaveBarButtonItem, RefreshBarButtonItem, ExcelBarButtonItem, CloseBarButtonItem})
            Dim group As New RibbonPageGroup With {.Text = "Acciones"}
            group.ItemLinks.Add(SaveBarButtonItem)
            group.ItemLinks.Add(RefreshBarButtonItem)
            group.ItemLinks.Add(ExcelBarButtonItem)
            group.ItemLinks.Add(CloseBarButtonItem)
            Dim page As New RibbonPage With {.Text = "Inicio"}
            page.Groups.Add(group)
            RibbonControl.Pages.Add(page)

            Me.Name = "xEBC560013"
            ' The title falls back to the subset's code when it is empty.
            Me.Text = If(String.IsNullOrEmpty(Subset.Title), Subset.Code, Subset.Title)
            Me.ClientSize = New Size(900, 600)
            Me.StartPosition = FormStartPosition.CenterScreen
        End Sub

        Private ReadOnly Property IsEditable As Boolean
            Get
                ' A book source and at least one Allow flag are both needed: a report subset is
                ' never editable whatever its flags, and a book subset with all four flags off is
                ' read-only.
                Return m_Subset.SourceType = CLS_SubsetInfo.eSubSetSourceType.Book AndAlso (m_Subset.AllowEdit OrElse m_Subset.AllowEditOnGrid OrElse m_Subset.AllowNew OrElse m_Subset.AllowDelete)
            End Get
        End Property

        Private Sub xEBC560013_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            SaveBarButtonItem.Visibility = If(IsEditable, BarItemVisibility.Always, BarItemVisibility.Never)
            ExcelBarButtonItem.Visibility = If(m_Subset.DisplayExcelButton, BarItemVisibility.Always, BarItemVisibility.Never)
            ' Cells are editable only with AllowEdit or AllowEditOnGrid. A subset with only
            ' AllowNew is still editable overall, so Save shows and the new-item row sits at the
            ' bottom while existing cells stay locked.
            SubsetGridView.OptionsBehavior.Editable = IsEditable AndAlso (m_Subset.AllowEdit OrElse m_Subset.AllowEditOnGrid)
            SubsetGridView.OptionsView.NewItemRowPosition = If(IsEditable AndAlso m_Subset.AllowNew, NewItemRowPosition.Bottom, NewItemRowPosition.None)
            SubsetGridView.OptionsCustomization.AllowColumnMoving = AllowEditLayout
            SubsetGridView.OptionsCustomization.AllowColumnResizing = AllowEditLayout
            ' Data is loaded before the saved layout is restored, so the columns it refers to
            ' exist; the layout name pairs the form name with the subset code, the same key
            ' FormClosing saves under.
            LoadData()
            If AllowEditLayout Then
                Dim layout As New Common.Classes.CLS_xtraGridControl()
                layout.RestoreDevexpressLayout(Common.Classes.CLS_xtraGridControl.GetLayoutName(Me.Name, m_Subset.Code), SubsetGridView)
            End If
        End Sub

        ''' <summary>Reads the subset's rows: the book's documents (through its dataset, so they can be saved) or the report's rows.</summary>
        Private Sub LoadData()
            ' The message is cleared in Finally even when loading throws; the exception is not
            ' caught here and reaches Load or the Refresh handler.
            SetProgramMessage("Obteniendo información...")
            Try
                Dim data As DataTable
                If m_Subset.SourceType = CLS_SubsetInfo.eSubSetSourceType.Book Then
                    Dim template As New CLS_Template(m_Subset.SourceId)
                    Dim filter As String = "NUM_DOC > 0"
                    ' The subset's own filter is wrapped in parentheses so an OR inside it cannot
                    ' escape the document condition: "A = 1 OR B = 2" gives "NUM_DOC > 0 AND (A =
                    ' 1 OR B = 2)".
                    If Not String.IsNullOrWhiteSpace(m_Subset.Filter) Then filter &= " AND (" & m_Subset.Filter & ")"
                    ' A new dataset is opened on each load, so edits not saved before a refresh
                    ' are not carried over.
                    m_BookDataset = New CLS_BookDataset(GetBookName(template.BookId), filter)
                    data = m_BookDataset.HeaderTable
                    ' A read-only view of a book with detail lines shows each line beside its document.
                    If Not IsEditable AndAlso Not String.IsNullOrEmpty(m_BookDataset.Book.DetailTableName) Then data = (New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet()).GetSubsetData(m_Subset.Id)
                    ' m_BookDataset stays set even when the grid shows the detail data, so the
                    ' closing check still looks at its header table.
                    SubsetGridControl.DataSource = data
                    ' Columns are arranged after binding, so PopulateColumns in ShowFields sees
                    ' the data source's columns.
                    ShowFields(VisibleFields(template.Id))
                Else
                    ' A report subset runs with the Parameters its caller set, and ShowFields is
                    ' not applied to its columns.
                    data = (New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet()).GetSubsetData(m_Subset.Id, Parameters)
                    SubsetGridControl.DataSource = data
                End If
            Finally
                SetProgramMessage("")
            End Try
        End Sub

        ''' <summary>Shows only the view's fields, with their descriptions as captions; the document number stays read-only.</summary>
        Private Sub ShowFields(ByVal Fields As List(Of CLS_Template_Fields))
            ' With no template fields the grid keeps its columns as they are.
            If Fields.Count = 0 Then Exit Sub
            ' Rebuilds the columns from the data source, so each one can be matched against the
            ' field list by name, ignoring case.
            SubsetGridView.PopulateColumns()
            For Each column As DevExpress.XtraGrid.Columns.GridColumn In SubsetGridView.Columns
                Dim field = Fields.FirstOrDefault(Function(f) String.Equals(f.FieldName, column.FieldName, StringComparison.OrdinalIgnoreCase))
                If String.Equals(column.FieldName, "NUM_DOC", StringComparison.OrdinalIgnoreCase) Then
                    column.OptionsColumn.AllowEdit = False
                    ' NUM_DOC comes first and is locked, and template fields follow in list order
                    ' from index 1: a list [B, A] gives NUM_DOC 0, B 1, A 2. Any other column is
                    ' hidden.
                    column.VisibleIndex = 0
                ElseIf field Is Nothing Then
                    column.Visible = False
                Else
                    If Not String.IsNullOrEmpty(field.Description) Then column.Caption = field.Description
                    column.OptionsColumn.AllowEdit = Not field.Read_Only
                    column.VisibleIndex = Fields.IndexOf(field) + 1
                End If
            Next
        End Sub

        Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
            ' bEnableEvents blocks a second save while one is running and is restored in Finally,
            ' even after a failure.
            If m_BookDataset Is Nothing OrElse Not bEnableEvents Then Exit Sub
            bEnableEvents = False
            Try
                ' Commits the cell being edited and the focused row into the DataTable first;
                ' otherwise the last typed value would miss this Update.
                SubsetGridView.CloseEditor()
                SubsetGridView.UpdateCurrentRow()
                ' The count Update returns is shown as the number of records saved.
                Dim saved As Integer = m_BookDataset.Update()
                SetProgramMessage(String.Format("{0} registro(s) guardado(s).", saved))
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Guardar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                bEnableEvents = True
            End Try
        End Sub

        Private Sub SubsetGridView_KeyDown(sender As Object, e As KeyEventArgs) Handles SubsetGridView.KeyDown
            ' Only data rows qualify, since negative handles are not rows of the data, such as the
            ' new-item row or group rows. The deletion reaches the book only when Save or closing
            ' writes it.
            If e.KeyCode = Keys.Delete AndAlso IsEditable AndAlso m_Subset.AllowDelete AndAlso SubsetGridView.FocusedRowHandle >= 0 Then
                If MessageBox.Show("¿Desea eliminar el registro?", "Eliminar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    SubsetGridView.DeleteRow(SubsetGridView.FocusedRowHandle)
                End If
            End If
        End Sub

        Private Sub RefreshBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles RefreshBarButtonItem.ItemClick
            ' Reloads from the book or the report; LoadData opens a fresh dataset, so pending
            ' edits are dropped.
            LoadData()
        End Sub

        Private Sub ExcelBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
            Common.Classes.CLS_Excel.ExportAndOpenExcelFile(SubsetGridControl)
        End Sub

        Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
            Me.Close()
        End Sub

        Private Sub xEBC560013_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
            ' GetChanges is Nothing when the header table has no added, changed or deleted rows.
            ' Yes writes them, No closes and drops them, and Cancel keeps the form open and also
            ' skips saving the layout.
            If m_BookDataset IsNot Nothing AndAlso m_BookDataset.HeaderTable.GetChanges() IsNot Nothing Then
                Select Case MessageBox.Show("Hay cambios sin guardar. ¿Desea guardarlos?", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.Yes
                        m_BookDataset.Update()
                    Case DialogResult.Cancel
                        e.Cancel = True
                        Exit Sub
                End Select
            End If
            ' The layout is stored on each close, under the key Load restores it from.
            If AllowEditLayout Then
                Dim layout As New Common.Classes.CLS_xtraGridControl()
                layout.SaveDevexpressLayout(Common.Classes.CLS_xtraGridControl.GetLayoutName(Me.Name, m_Subset.Code), SubsetGridView)
            End If
        End Sub

    End Class
End Namespace
