// Stand-in for DevExpress WinForms: namespaces of DevExpress.XtraEditors and DevExpress.XtraBars that the project
// names only in using / Imports lines (Filtering, Popup, ViewInfo, SyntaxHighlight, FilterEditor, Ribbon.Internal);
// each holds the small type of that namespace that a form could name. Own code on System.Windows.Forms.
using System.Windows.Forms;

namespace DevExpress.XtraEditors.Filtering
{
    public enum FilterColumnClauseClass { String, Generic, Lookup, DateTime, Blob }
}
namespace DevExpress.XtraEditors.Popup
{
    /// <summary>The drop-down window of a popup editor.</summary>
    public class PopupBaseForm : Form { public PopupBaseForm() { FormBorderStyle = FormBorderStyle.None; ShowInTaskbar = false; } }
}
namespace DevExpress.XtraEditors.Popup.Editors
{
    public class PopupEditorForm : DevExpress.XtraEditors.Popup.PopupBaseForm { }
}
namespace DevExpress.XtraEditors.ViewInfo
{
    /// <summary>What an editor shows for a value.</summary>
    public class BaseEditViewInfo
    {
        public BaseEditViewInfo(DevExpress.XtraEditors.Repository.RepositoryItem item) { Item = item; }
        public DevExpress.XtraEditors.Repository.RepositoryItem Item { get; }
        public object EditValue { get; set; }
        public string DisplayText => Item.GetDisplayText(EditValue);
    }
}
namespace DevExpress.XtraEditors.SyntaxHighlight
{
    public enum SyntaxHighlightTokenCategory { Text, Keyword, String, Comment, Number, Operator }
}
namespace DevExpress.XtraEditors.FilterEditor
{
    public enum FilterEditorViewMode { Visual, Text, VisualAndText, TextAndVisual }
}
namespace DevExpress.XtraBars.Ribbon.Internal
{
    public enum RibbonHitTest { None, Item, PageHeader, PageGroup }
}
