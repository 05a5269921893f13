// 3. XYDiagram as ISupportInitialize (XtraCharts.cs): AnnualSummaryForm.Designer.vb (option GAK) calls
//    CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit() / EndInit(), as designers do for a chart's
//    diagram. The stand-in's Diagram / XYDiagram does not implement it, so the form fails at start (InvalidCastException):
//    public class Diagram : ISupportInitialize { public void BeginInit() { } public void EndInit() { } }
// 4. BaseView.RestoreLayoutFromXml (XtraGridViews.cs line 83) keeps the file open while RestoreLayoutFromStream rebuilds the
//    columns and raises Layout; CfdiImportForm.6.vb's ImportGrid1View_Layout saves the layout to that same file, so under
//    Mono the screen (SINF_GRUPOS, first search) shows "Sharing violation on path …Layouts\xGDC100013…xml". Reading the
//    file first closes it before the event:
//    public void RestoreLayoutFromXml(string xmlFile) { if (File.Exists(xmlFile)) using (var s = new MemoryStream(File.ReadAllBytes(xmlFile))) RestoreLayoutFromStream(s); }
