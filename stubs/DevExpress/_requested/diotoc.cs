// Requested by diotoc (006 DIOT/DiotForm, DIOT/DiotReportForm, DIOT/xGDP110010, OC/InvoiceDocumentsForm).
// Nothing to compile here: these are changes to existing stand-in classes, for their owner (Part2).
//
// 1. GridColumn.Group() (XtraGrid.cs): DiotForm.5.vb, DiotReportForm.4.vb and xGDP110010.vb call
//    view.Columns.Item("Directorio").Group()  /  column.Group()  to group the view by that column:
//    public void Group() { if (GroupIndex < 0 && View != null) GroupIndex = View.Columns.Count(c => c.GroupIndex >= 0); View?.ColumnsChanged(); }
//    (and the view lists the grouped columns first, as ClearGrouping already undoes.)
// 2. GridView.GroupCount setter (XtraGridGridView.cs), already asked by configs and importer: xGDP110010.designer.vb and
//    InvoiceDocumentsForm.Designer.vb set  Me.xxxGridView.GroupCount = 1  (BC30526 'ReadOnly' today).
