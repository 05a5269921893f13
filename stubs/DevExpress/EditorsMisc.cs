// Stand-in for DevExpress WinForms: DevExpress.XtraEditors containers, labels, buttons, forms, message and input
// boxes, error provider and format rules. Own code on System.Windows.Forms; only the members the project uses.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }
    public enum ImageAlignToText { None, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom, TopLeft, TopCenter, TopRight, BottomLeft, BottomCenter, BottomRight }
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum LineLocation { Default, Left, Right, Top, Bottom, Center }
    public enum LineOrientation { Default, Horizontal, Vertical }
    public enum SplitCollapsePanel { None, Panel1, Panel2 }
    public enum SplitPanelVisibility { Both, Panel1, Panel2 }
    public enum SplitFixedPanel { None, Panel1, Panel2 }
    public enum VistaCalendarViewStyle { Default, MonthView, YearView, YearsGroupView, CenturyView, All = 15 }

    /// <summary>What can be an editor's StyleController (a style controller or a LayoutControl).</summary>
    public interface IStyleController { }

    public class BaseStyleController : Component, IStyleController
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public class StyleController : BaseStyleController
    {
        public StyleController() { }
        public StyleController(IContainer container) { container?.Add(this); }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    public class XtraForm : Form
    {
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public FormIconOptions IconOptions { get; } = new FormIconOptions();
        public DefaultBoolean AllowFormGlass { get; set; }
        public DefaultBoolean FormBorderEffect { get; set; }
    }
    public class FormIconOptions
    {
        public Icon Icon { get; set; }
        public Image Image { get; set; }
        public bool ShowIcon { get; set; } = true;
    }

    public class XtraUserControl : UserControl
    {
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    /// <summary>A label; Appearance sets its font and colors.</summary>
    public class LabelControl : Label, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        LabelAutoSizeMode autoSizeMode;
        public LabelControl()
        {
            AutoSize = true;
            Appearance.Changed += (s, e) => Appearance.ApplyTo(this);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public LabelAutoSizeMode AutoSizeMode
        {
            get => autoSizeMode;
            set { autoSizeMode = value; AutoSize = value == LabelAutoSizeMode.Default || value == LabelAutoSizeMode.Horizontal; }
        }
        public LineLocation LineLocation { get; set; }
        /// <summary>
        /// LineVisible, LineLocation, LineOrientation and LineStyle are only stored in this stub,
        /// and nothing draws a line; DevExpress's LabelControl draws a separator line next to its
        /// text when LineVisible is true.
        /// </summary>
        public bool LineVisible { get; set; }
        public LineOrientation LineOrientation { get; set; }
        public ImageAlignToText ImageAlignToText { get; set; }
        public LabelImageOptions ImageOptions { get; } = new LabelImageOptions();
        /// <summary>
        /// AllowHtmlString is only stored here, so tags in Text show as typed; DevExpress renders
        /// HTML-like tags such as &lt;b&gt; in the label when it is true.
        /// </summary>
        public DefaultBoolean AllowHtmlString { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public IStyleController StyleController { get; set; }
        public System.Drawing.Drawing2D.DashStyle LineStyle { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }
    public class LabelImageOptions
    {
        public Image Image { get; set; }
        public ImageAlignToText Alignment { get; set; }
    }

    public class SimpleButtonImageOptions
    {
        public Image Image { get; set; }
        public ImageLocation Location { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object ImageList { get; set; }
        public ImageAlignToText ImageToTextAlignment { get; set; }
    }

    /// <summary>A push button; Appearance and ImageOptions set its font, colors and image.</summary>
    public class SimpleButton : Button
    {
        public SimpleButton()
        {
            UseVisualStyleBackColor = true;
            Appearance.Changed += (s, e) => Appearance.ApplyTo(this);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// This stub never applies AppearanceHovered, AppearancePressed or AppearanceDisabled,
        /// because only Appearance is hooked up in the constructor; DevExpress paints the button
        /// with each of them in the matching state.
        /// </summary>
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public SimpleButtonImageOptions ImageOptions { get; } = new SimpleButtonImageOptions();
        public new Image Image { get => base.Image; set { base.Image = value; ImageOptions.Image = value; } }
        public ImageLocation ImageLocation { get => ImageOptions.Location; set { ImageOptions.Location = value; ImageAlign = value == ImageLocation.MiddleCenter ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft; } }
        public ImageAlignToText ImageToTextAlignment { get; set; }
        public bool AllowFocus { get => TabStop; set => TabStop = value; }
        public bool AllowHtmlDraw { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles ButtonStyle { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public IStyleController StyleController { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        protected override void OnPaint(PaintEventArgs pevent)
        {
            if (base.Image == null && ImageOptions.Image != null) base.Image = ImageOptions.Image;
            base.OnPaint(pevent);
        }
    }
    public class CheckButton : SimpleButton { public bool Checked { get; set; } }
    public class DropDownButton : SimpleButton { public object DropDownControl { get; set; } }

    /// <summary>A group box with a caption.</summary>
    public class GroupControl : GroupBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public GroupControl() { AppearanceCaption.Changed += (s, e) => AppearanceCaption.ApplyTo(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public bool ShowCaption { get; set; } = true;
        public Locations CaptionLocation { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public GroupCaptionImageOptions CaptionImageOptions { get; } = new GroupCaptionImageOptions();
    }
    public class GroupCaptionImageOptions { public Image Image { get; set; } }

    public class PanelControl : Panel, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public PanelControl() { Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get => border;
            set { border = value; base.BorderStyle = value == DevExpress.XtraEditors.Controls.BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        DevExpress.XtraEditors.Controls.BorderStyles border;
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    public class XtraScrollableControl : Panel, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public XtraScrollableControl() { AutoScroll = true; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    /// <summary>Two panels with a splitter; Horizontal = side by side.</summary>
    public class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { ApplyPosition(); }
        bool horizontal = true;
        int splitterPosition = -1;
        SplitPanelVisibility visibility;
        public new Controls.BorderStyles BorderStyle { get; set; }
        public bool Horizontal { get => horizontal; set { horizontal = value; Orientation = value ? Orientation.Vertical : Orientation.Horizontal; ApplyPosition(); } }
        public int SplitterPosition { get => SplitterDistance; set { splitterPosition = value; ApplyPosition(); } }
        void ApplyPosition()
        {
            if (splitterPosition < 0) return;
            int total = Orientation == Orientation.Vertical ? Width : Height;
            if (total <= 0) return;
            int v = Math.Max(Panel1MinSize, Math.Min(splitterPosition, total - Panel2MinSize - SplitterWidth));
            try { if (v > 0) SplitterDistance = v; } catch (InvalidOperationException) { } catch (ArgumentException) { }
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); ApplyPosition(); }
        public SplitCollapsePanel CollapsePanel { get; set; }
        public bool Collapsed
        {
            get => Panel1Collapsed || Panel2Collapsed;
            set
            {
                if (CollapsePanel == SplitCollapsePanel.Panel1) Panel1Collapsed = value;
                else if (CollapsePanel == SplitCollapsePanel.Panel2) Panel2Collapsed = value;
            }
        }
        public SplitPanelVisibility PanelVisibility
        {
            get => visibility;
            set { visibility = value; Panel1Collapsed = value == SplitPanelVisibility.Panel2; Panel2Collapsed = value == SplitPanelVisibility.Panel1; }
        }
        public new SplitFixedPanel FixedPanel
        {
            get => (SplitFixedPanel)(int)base.FixedPanel;
            set => base.FixedPanel = (System.Windows.Forms.FixedPanel)(int)value;
        }
        public bool ShowCaption { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    public class ListBoxControl : ListBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool HotTrackItems { get; set; }
    }
    public class CheckedListBoxControl : CheckedListBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    /// <summary>Shows a WinForms MessageBox and gives back the button pressed.</summary>
    public static class XtraMessageBox
    {
        /// <summary>
        /// Only stored: no Show overload in this stub reads it, while DevExpress uses it to let
        /// message text carry HTML-like tags.
        /// </summary>
        public static bool AllowHtmlText { get; set; }
        public static DialogResult Show(string text) => MessageBox.Show(text);
        public static DialogResult Show(string text, string caption) => MessageBox.Show(text, caption);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(text, caption, buttons);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => MessageBox.Show(text, caption, buttons, icon, defaultButton);
        /// <summary>
        /// The allowHtmlText argument is dropped, and the text goes to a plain MessageBox as it is;
        /// DevExpress formats HTML-like tags in the text when this argument is True.
        /// </summary>
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, DefaultBoolean allowHtmlText) => MessageBox.Show(text, caption, buttons, icon);
        public static DialogResult Show(IWin32Window owner, string text) => MessageBox.Show(owner, text);
        public static DialogResult Show(IWin32Window owner, string text, string caption) => MessageBox.Show(owner, text, caption);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(owner, text, caption, buttons);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(owner, text, caption, buttons, icon);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => MessageBox.Show(owner, text, caption, buttons, icon, defaultButton);
        /// <summary>
        /// The lookAndFeel argument is ignored and a plain MessageBox is shown; DevExpress paints
        /// the box with the skin of that look and feel.
        /// </summary>
        public static DialogResult Show(DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
        public static DialogResult Show(XtraMessageBoxArgs args) => MessageBox.Show(args.Owner, args.Text, args.Caption, args.Buttons, args.Icon);
    }
    public class XtraMessageBoxArgs
    {
        public IWin32Window Owner { get; set; }
        public string Text { get; set; } = "";
        public string Caption { get; set; } = "";
        public MessageBoxButtons Buttons { get; set; }
        public MessageBoxIcon Icon { get; set; }
    }

    /// <summary>Shows a control (or a form) in a dialog with the given buttons and gives back the button pressed.</summary>
    public static class XtraDialog
    {
        public static DialogResult Show(Control content, string caption) => Show(null, content, caption, MessageBoxButtons.OKCancel);
        public static DialogResult Show(Control content, string caption, MessageBoxButtons buttons) => Show(null, content, caption, buttons);
        public static DialogResult Show(IWin32Window owner, Control content, string caption, MessageBoxButtons buttons)
        {
            using (var f = new Form { Text = caption, StartPosition = FormStartPosition.CenterParent, ShowInTaskbar = false, MinimizeBox = false, MaximizeBox = false })
            {
                if (content is Form inner) { inner.TopLevel = false; inner.FormBorderStyle = FormBorderStyle.None; inner.Visible = true; }
                var bar = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
                var results = buttons == MessageBoxButtons.OK ? new[] { DialogResult.OK } :
                              buttons == MessageBoxButtons.YesNo ? new[] { DialogResult.No, DialogResult.Yes } :
                              buttons == MessageBoxButtons.YesNoCancel ? new[] { DialogResult.Cancel, DialogResult.No, DialogResult.Yes } :
                              buttons == MessageBoxButtons.RetryCancel ? new[] { DialogResult.Cancel, DialogResult.Retry } :
                              buttons == MessageBoxButtons.AbortRetryIgnore ? new[] { DialogResult.Ignore, DialogResult.Retry, DialogResult.Abort } :
                              new[] { DialogResult.Cancel, DialogResult.OK };
                foreach (var r in results) bar.Controls.Add(new Button { Text = r.ToString(), DialogResult = r });
                f.ClientSize = new Size(Math.Max(content.Width, 240), content.Height + bar.Height);
                content.Dock = DockStyle.Fill;
                f.Controls.Add(content); f.Controls.Add(bar);
                var result = owner != null ? f.ShowDialog(owner) : f.ShowDialog();
                f.Controls.Remove(content);
                return result;
            }
        }
    }

    public class XtraInputBoxArgs
    {
        public XtraInputBoxArgs() { }
        public XtraInputBoxArgs(IWin32Window owner, string prompt, string caption, object defaultResponse) { Owner = owner; Prompt = prompt; Caption = caption; DefaultResponse = defaultResponse; }
        public IWin32Window Owner { get; set; }
        public string Prompt { get; set; } = "";
        public string Caption { get; set; } = "";
        public object DefaultResponse { get; set; }
        public BaseEdit Editor { get; set; }
        public int DefaultButtonIndex { get; set; }
        public MessageBoxButtons Buttons { get; set; } = MessageBoxButtons.OKCancel;
    }

    /// <summary>A small dialog asking for one value; gives back the value entered, or null / "" when cancelled.</summary>
    public static class XtraInputBox
    {
        public static string Show(string prompt, string title, string defaultResponse)
        {
            var r = Show(new XtraInputBoxArgs(null, prompt, title, defaultResponse));
            return r == null ? "" : Convert.ToString(r);
        }
        public static string Show(IWin32Window owner, string prompt, string title, string defaultResponse)
        {
            var r = Show(new XtraInputBoxArgs(owner, prompt, title, defaultResponse));
            return r == null ? "" : Convert.ToString(r);
        }
        public static object Show(XtraInputBoxArgs args)
        {
            var editor = args.Editor ?? new TextEdit();
            editor.EditValue = args.DefaultResponse;
            using (var f = new Form { Text = args.Caption, FormBorderStyle = FormBorderStyle.FixedDialog, MinimizeBox = false, MaximizeBox = false, StartPosition = FormStartPosition.CenterParent, ClientSize = new Size(360, 120), ShowInTaskbar = false })
            {
                var label = new Label { Text = args.Prompt, Location = new Point(10, 10), Size = new Size(340, 30) };
                editor.Location = new Point(10, 44); editor.Size = new Size(340, 22);
                var ok = new Button { Text = "Aceptar", DialogResult = DialogResult.OK, Location = new Point(190, 84), Size = new Size(75, 25) };
                var cancel = new Button { Text = "Cancelar", DialogResult = DialogResult.Cancel, Location = new Point(275, 84), Size = new Size(75, 25) };
                f.Controls.AddRange(new Control[] { label, editor, ok, cancel });
                f.AcceptButton = ok; f.CancelButton = cancel;
                var result = args.Owner != null ? f.ShowDialog(args.Owner) : f.ShowDialog();
                f.Controls.Remove(editor);
                return result == DialogResult.OK ? editor.EditValue : null;
            }
        }
    }

    public enum FormatCondition { None, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }

    /// <summary>A format rule "value compared with Value1 (/Value2)": the grid paints matching cells with Appearance.</summary>
    public class FormatConditionRuleValue
    {
        public FormatCondition Condition { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public string Expression { get; set; }
        public string PredefinedName { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>Whether a cell value matches the rule.</summary>
        public bool IsFit(object value)
        {
            int c1 = Compare(value, Value1), c2 = Compare(value, Value2);
            switch (Condition)
            {
                case FormatCondition.Equal: return c1 == 0;
                case FormatCondition.NotEqual: return c1 != 0;
                case FormatCondition.Less: return c1 < 0;
                case FormatCondition.Greater: return c1 > 0;
                case FormatCondition.LessOrEqual: return c1 <= 0;
                case FormatCondition.GreaterOrEqual: return c1 >= 0;
                case FormatCondition.Between: return c1 >= 0 && c2 <= 0;
                case FormatCondition.NotBetween: return c1 < 0 || c2 > 0;
                // Expression never matches in this stub, because the Expression string is not
                // evaluated; DevExpress evaluates the Expression criteria when Condition is
                // FormatCondition.Expression.
                default: return false;
            }
        }
        static int Compare(object a, object b)
        {
            if (a is DBNull) a = null; if (b is DBNull) b = null;
            if (a == null || b == null) return a == null && b == null ? 0 : (a == null ? -1 : 1);
            try { if (!(a is string) && !(b is string)) return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b)); } catch (Exception) { }
            if (a is DateTime da && b is DateTime db) return da.CompareTo(db);
            return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture);
        }
    }
}

namespace DevExpress.XtraEditors.DXErrorProvider
{
    public enum ErrorType { None, Default, Information, Warning, Critical, User1, User2 }

    /// <summary>An ErrorProvider that remembers which controls have an error.</summary>
    public class DXErrorProvider : ErrorProvider
    {
        readonly System.Collections.Generic.Dictionary<Control, string> errors = new System.Collections.Generic.Dictionary<Control, string>();
        public DXErrorProvider() { }
        public DXErrorProvider(IContainer container) : base(container) { }
        public new void SetError(Control control, string text) => SetError(control, text, ErrorType.Default);
        /// <summary>
        /// The ErrorType is ignored, so every error shows the standard ErrorProvider icon;
        /// DevExpress's DXErrorProvider shows a different icon for Information, Warning, Critical
        /// and the other types.
        /// </summary>
        public void SetError(Control control, string text, ErrorType type)
        {
            base.SetError(control, text);
            if (string.IsNullOrEmpty(text)) errors.Remove(control); else errors[control] = text;
        }
        public new string GetError(Control control) => errors.TryGetValue(control, out var t) ? t : "";
        public bool HasErrors => errors.Count > 0;
        public void ClearErrors() { foreach (var c in new System.Collections.Generic.List<Control>(errors.Keys)) base.SetError(c, ""); errors.Clear(); }
    }
}

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, Skin }
    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
        public string SkinName { get; set; } = "";
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public bool UseDefaultLookAndFeel { get; set; } = true;
        public bool UseWindowsXPTheme { get; set; }
        public string ActiveSkinName => SkinName;
        /// <summary>
        /// Only records the name, which ActiveSkinName then returns, and nothing is repainted;
        /// DevExpress applies the named skin to the controls that use this look and feel.
        /// </summary>
        public void SetSkinStyle(string skinName) { SkinName = skinName; }
        public void SetDefaultStyle() { SkinName = ""; }
    }
    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) { container?.Add(this); }
        public UserLookAndFeel LookAndFeel => UserLookAndFeel.Default;
    }
}
