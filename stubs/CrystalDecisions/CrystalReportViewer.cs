// Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer: a control that shows the data of the
// ReportDocument set as its ReportSource (title, parameters and rows) as text, with the properties the designer sets.
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public enum ToolPanelViewType { None, GroupTree, ParameterPanel }

    public class CrystalReportViewer : UserControl
    {
        readonly TextBox text = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill };
        object reportSource;

        public CrystalReportViewer() { Controls.Add(text); }

        public object ReportSource
        {
            get => reportSource;
            set
            {
                reportSource = value;
                // Only a loaded ReportDocument is shown; any other value leaves the viewer empty.
                // Crystal Reports would also accept a report file path here and load it.
                text.Lines = value is ReportDocument rd && rd.IsLoaded ? new System.Collections.Generic.List<string>(rd.RenderLines()).ToArray() : new string[0];
            }
        }

        public int ActiveViewIndex { get; set; }
        public string SelectionFormula { get; set; }
        public string ViewTimeSelectionFormula { get; set; }
        public bool DisplayToolbar { get; set; } = true;
        public bool ShowCloseButton { get; set; }
        public bool ShowCopyButton { get; set; }
        public bool ShowGotoPageButton { get; set; }
        public bool ShowGroupTreeButton { get; set; }
        public bool ShowLogo { get; set; }
        public bool ShowPageNavigateButtons { get; set; }
        public bool ShowParameterPanelButton { get; set; }
        public bool ShowRefreshButton { get; set; }
        public ToolPanelViewType ToolPanelView { get; set; }
    }
}
