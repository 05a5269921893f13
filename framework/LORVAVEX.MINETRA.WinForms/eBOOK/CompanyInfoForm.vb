Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace eBOOK
    ''' <summary>
    ''' Capture screen of one document of a book (the company's data): one editor per field of the
    ''' book's template, saved back to the book. A document number with no document yet starts a new one.
    ''' </summary>
    Public Class CompanyInfoForm
        Inherits eBookGeneralRibbonForm

        ''' <summary>
        ''' The book whose documents are edited; Load turns it into the book name the dataset is
        ''' opened with.
        ''' </summary>
        Public Property BookId As Integer
        ''' <summary>
        ''' Number of the document shown at load; Save sets it to the saved row's NUM_DOC.
        ''' </summary>
        Public Property DocumentNumber As Integer
        ''' <summary>True: only the given document is shown; no new document can be started.</summary>
        Public Property OnlyOneDocument As Boolean

        ''' <summary>
        ''' Set in Load and still Nothing if loading failed, which Save and Delete check before
        ''' using it.
        ''' </summary>
        Private m_Dataset As CLS_BookDataset
        ''' <summary>
        ''' The row the editors show, or Nothing while a new document is being entered; Save adds a
        ''' row to the table only in that case.
        ''' </summary>
        Private m_Row As DataRow
        ''' <summary>
        ''' Editors keyed by column name, ignoring case, so ShowDocument and Save index the row with
        ''' the same key.
        ''' </summary>
        Private ReadOnly m_Editors As New Dictionary(Of String, DevExpress.XtraEditors.TextEdit)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Two columns: labels in a fixed 180-pixel column and editors in the rest; controls added
        ''' as label/editor pairs fill it row by row.
        ''' </summary>
        Private ReadOnly FieldsPanel As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True, .Padding = New Padding(8)}

        Friend WithEvents SaveBarButtonItem As BarButtonItem
        Friend WithEvents NewBarButtonItem As BarButtonItem
        Public WithEvents DeleteDocumentBarButtonItem As BarButtonItem
        Friend WithEvents CloseBarButtonItem As BarButtonItem

        Public Sub New()
            MyBase.New()
            FieldsPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 180))
            FieldsPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            ClientPanel.Controls.Add(FieldsPanel)
            SaveBarButtonItem = New BarButtonItem With {.Caption = "Guardar", .Name = "SaveBarButtonItem"}
            NewBarButtonItem = New BarButtonItem With {.Caption = "Nuevo", .Name = "NewBarButtonItem"}
            DeleteDocumentBarButtonItem = New BarButtonItem With {.Caption = "Eliminar", .Name = "DeleteDocumentBarButtonItem"}
            CloseBarButtonItem = New BarButtonItem With {.Caption = "Cerrar", .Name = "CloseBarButtonItem"}
            RibbonControl.Items.AddRange(New BarItem() {SaveBarButtonItem, NewBarButtonItem, DeleteDocumentBarButtonItem, CloseBarButtonItem})
            Dim group As New RibbonPageGroup With {.Text = "Acciones"}
            group.ItemLinks.Add(SaveBarButtonItem)
            group.ItemLinks.Add(NewBarButtonItem)
            group.ItemLinks.Add(DeleteDocumentBarButtonItem)
            group.ItemLinks.Add(CloseBarButtonItem)
            Dim page As New RibbonPage With {.Text = "Inicio"}
            page.Groups.Add(group)
            RibbonControl.Pages.Add(page)
            Me.Name = "CompanyInfoForm"
            Me.Text = "Información de la empresa"
            Me.ClientSize = New Size(640, 560)
            Me.StartPosition = FormStartPosition.CenterScreen
        End Sub

        Private Sub CompanyInfoForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            NewBarButtonItem.Visibility = If(OnlyOneDocument, BarItemVisibility.Never, BarItemVisibility.Always)
            Try
                ' The dataset is opened with the filter NUM_DOC > 0, and the editors must exist
                ' before ShowDocument fills them; any failure is only reported and the form stays
                ' open.
                m_Dataset = New CLS_BookDataset(GetBookName(BookId), "NUM_DOC > 0")
                BuildEditors()
                ShowDocument(DocumentNumber)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        ''' <summary>One labelled editor per visible template field (every column but NUM_DOC when the template has none).</summary>
        Private Sub BuildEditors()
            Dim fields = VisibleFields(m_Dataset.Book.TemplateId)
            Dim entries As New List(Of Tuple(Of String, String, Boolean))
            ' Template fields whose column is missing from the header table are skipped, and a
            ' blank description falls back to the field name as the label.
            If fields.Count > 0 Then
                For Each f In fields
                    If m_Dataset.HeaderTable.Columns.Contains(f.FieldName) Then entries.Add(Tuple.Create(f.FieldName, If(String.IsNullOrEmpty(f.Description), f.FieldName, f.Description), f.Read_Only))
                Next
            Else
                ' Without template fields, every header column except the document number NUM_DOC
                ' gets a writable editor.
                For Each c As DataColumn In m_Dataset.HeaderTable.Columns
                    If Not c.ColumnName.Equals("NUM_DOC", StringComparison.OrdinalIgnoreCase) Then entries.Add(Tuple.Create(c.ColumnName, c.ColumnName, False))
                Next
            End If
            ' Layout is suspended while the pairs are added, so the panel lays itself out once.
            FieldsPanel.SuspendLayout()
            For Each entry In entries
                Dim editor As New DevExpress.XtraEditors.TextEdit With {.Name = entry.Item1 & "TextEdit", .Dock = DockStyle.Fill}
                editor.Properties.ReadOnly = entry.Item3
                FieldsPanel.Controls.Add(New Label With {.Text = entry.Item2, .AutoSize = True, .Anchor = AnchorStyles.Left})
                FieldsPanel.Controls.Add(editor)
                m_Editors(entry.Item1) = editor
            Next
            FieldsPanel.ResumeLayout()
        End Sub

        ''' <summary>Shows the document of that number, or an empty new one when it does not exist.</summary>
        Private Sub ShowDocument(ByVal Number As Integer)
            ' The RowState test comes first because reading a column of a deleted row throws, and
            ' AndAlso stops before that read; number 0 matches no row loaded under the NUM_DOC > 0
            ' filter, so it yields Nothing.
            m_Row = m_Dataset.HeaderTable.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) r.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(r("NUM_DOC")) AndAlso CInt(r("NUM_DOC")) = Number)
            For Each pair In m_Editors
                ' With no row every editor is cleared; a DBNull value also becomes Nothing.
                pair.Value.EditValue = If(m_Row Is Nothing OrElse IsDBNull(m_Row(pair.Key)), Nothing, m_Row(pair.Key))
            Next
            FormNameBarStaticItem.Caption = If(m_Row Is Nothing, "Nuevo documento", String.Format("Documento {0}", Number))
        End Sub

        Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
            If m_Dataset Is Nothing Then Exit Sub
            Try
                ' Captured before m_Row is replaced, so the row is added to the table only when it
                ' was created here.
                Dim isNew As Boolean = m_Row Is Nothing
                If isNew Then m_Row = m_Dataset.HeaderTable.NewRow()
                For Each pair In m_Editors
                    Dim column = m_Dataset.HeaderTable.Columns(pair.Key)
                    Dim text As String = If(pair.Value.EditValue Is Nothing, String.Empty, pair.Value.EditValue.ToString())
                    ' An empty editor stores DBNull in a non-string column, since converting "" to
                    ' a number or date would throw; a string column keeps "". Other text is
                    ' converted to the column type: "12" in an Int32 column gives 12, while "abc"
                    ' throws and is reported below.
                    m_Row(pair.Key) = If(text = String.Empty AndAlso column.DataType IsNot GetType(String), DBNull.Value, Convert.ChangeType(text, column.DataType))
                Next
                If isNew Then m_Dataset.HeaderTable.Rows.Add(m_Row)
                ' Update writes the table's pending changes to the book; NUM_DOC is then read back
                ' from the saved row, and the document is shown again under that number.
                m_Dataset.Update()
                DocumentNumber = CInt(m_Row("NUM_DOC"))
                ShowDocument(DocumentNumber)
                SetProgramMessage("Información guardada.")
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        Private Sub NewBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles NewBarButtonItem.ItemClick
            ' 0 matches no loaded document, so the editors are cleared and the next Save adds a
            ' new row.
            ShowDocument(0)
        End Sub

        ''' <summary>Deletes the document shown from the book, after the user confirms it.</summary>
        Private Sub DeleteDocumentBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DeleteDocumentBarButtonItem.ItemClick
            ' There is nothing to delete while a new, unsaved document is shown.
            If m_Dataset Is Nothing OrElse m_Row Is Nothing Then Exit Sub
            If MessageBox.Show("¿Desea eliminar el documento?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Try
                ' Delete only marks the row and Update writes the deletion; ShowDocument(0) then
                ' clears the editors and leaves m_Row Nothing, so the next Save starts a new
                ' document.
                m_Row.Delete()
                m_Dataset.Update()
                ShowDocument(0)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
            Me.Close()
        End Sub

    End Class
End Namespace
