// 3. XYDiagram as ISupportInitialize (XtraCharts.cs): AnnualSummaryForm.Designer.vb (option GAK) calls
//    CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit() / EndInit(), as designers do for a chart's
//    diagram. The stand-in's Diagram / XYDiagram does not implement it, so the form fails at start (InvalidCastException):
//    public class Diagram : ISupportInitialize { public void BeginInit() { } public void EndInit() { } }
