// Stand-in for DevExpress WinForms: DevExpress.XtraTab (XtraTabControl, XtraTabPage), DevExpress.XtraBars.Navigation
// (TabPane, TabNavigationPage), DevExpress.XtraWizard (WizardControl and its pages), DevExpress.XtraSplashScreen
// (SplashScreenManager) and DevExpress.XtraWaitForm (WaitForm, ProgressPanel). Own code on System.Windows.Forms.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage Page { get; }
        public XtraTabPage PrevPage { get; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
    public class TabPageChangingEventArgs : CancelEventArgs
    {
        public TabPageChangingEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage Page { get; }
        public XtraTabPage PrevPage { get; }
    }
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);
    public enum TabHeaderLocation { Top, Bottom, Left, Right }

    public class XtraTabPage : TabPage
    {
        bool pageVisible = true;
        internal XtraTabControl Owner;
        internal int HomeIndex = -1;
        public XtraTabPage() { UseVisualStyleBackColor = true; }
        public XtraTabPage(string text) : this() { Text = text; }
        /// <summary>A hidden page is taken out of the tab control and put back at its place when shown.</summary>
        public bool PageVisible
        {
            get => pageVisible;
            set { if (pageVisible == value) return; pageVisible = value; Owner?.ApplyVisibility(this); }
        }
        public bool PageEnabled { get => Enabled; set => Enabled = value; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public XtraTabPageAppearance Appearances { get; } = new XtraTabPageAppearance();
        public Image Image { get; set; }
        public string Tooltip { get; set; }
        /// <summary>
        /// Image, Tooltip and ShowCloseButton are only stored. DevExpress shows them in the tab
        /// header, while this stub never raises CloseButtonClick.
        /// </summary>
        public DefaultBoolean ShowCloseButton { get; set; }
    }
    public class XtraTabPageAppearance { public AppearanceObject Header { get; } = new AppearanceObject(); public AppearanceObject PageClient { get; } = new AppearanceObject(); }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        readonly List<XtraTabPage> pages = new List<XtraTabPage>();
        XtraTabPage previous;
        bool moving;
        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;
        public event EventHandler CloseButtonClick;
        public XtraTabControl()
        {
            Selecting += (s, e) =>
            {
                if (moving) return;
                var ce = new TabPageChangingEventArgs(previous, e.TabPage as XtraTabPage);
                SelectedPageChanging?.Invoke(this, ce);
                e.Cancel = ce.Cancel;
            };
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (moving) return;
            var now = SelectedTab as XtraTabPage;
            var prev = previous; previous = now;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, now));
        }
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is XtraTabPage p && p.Owner != this)
            {
                p.Owner = this; pages.Add(p); p.HomeIndex = pages.Count - 1;
                if (previous == null) previous = p;
                if (!p.PageVisible) BeginInvokeHide(p);
            }
        }
        void BeginInvokeHide(XtraTabPage p) { moving = true; try { TabPages.Remove(p); } finally { moving = false; } }
        internal void ApplyVisibility(XtraTabPage p)
        {
            moving = true;
            try
            {
                // A hidden page is removed from TabPages, so TabPages and SelectedTabPageIndex
                // skip it, unlike DevExpress, which keeps hidden pages in TabPages and only hides
                // their headers. On show, the page goes back after each present page with a lower
                // HomeIndex: with pages 0, 1 and 2 and page 1 hidden, TabPages holds 0 and 2, and
                // showing page 1 inserts it at index 1.
                if (!p.PageVisible) { if (TabPages.Contains(p)) TabPages.Remove(p); }
                else if (!TabPages.Contains(p))
                {
                    int at = 0;
                    foreach (TabPage tp in TabPages) if (tp is XtraTabPage x && x.HomeIndex < p.HomeIndex) at++;
                    TabPages.Insert(at, p);
                }
            }
            finally { moving = false; }
        }
        public XtraTabPage SelectedTabPage { get => SelectedTab as XtraTabPage; set { if (value != null && TabPages.Contains(value)) SelectedTab = value; } }
        public int SelectedTabPageIndex { get => SelectedIndex; set => SelectedIndex = value; }
        public TabHeaderLocation HeaderLocation { get => (TabHeaderLocation)(int)Alignment; set => Alignment = (TabAlignment)(int)value; }
        /// <summary>
        /// ShowTabHeader is only stored, so headers stay visible when it is False, unlike
        /// DevExpress, which hides them.
        /// </summary>
        public DefaultBoolean ShowTabHeader { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
    }
}

namespace DevExpress.XtraBars.Navigation
{
    public class NavigationPageBase : TabPage
    {
        public NavigationPageBase() { UseVisualStyleBackColor = true; }
        public string Caption { get => Text; set => Text = value; }
        public string PageText { get => Text; set => Text = value; }
        public Image Image { get; set; }
        public NavigationPageBaseImageOptions ImageOptions { get; } = new NavigationPageBaseImageOptions();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public class NavigationPageBaseImageOptions { public Image Image { get; set; } }
    public class TabNavigationPage : NavigationPageBase { }
    public class NavigationPage : NavigationPageBase { }

    public class SelectedPageChangedEventArgs : EventArgs
    {
        public SelectedPageChangedEventArgs(NavigationPageBase oldPage, NavigationPageBase page) { OldPage = oldPage; Page = page; }
        public NavigationPageBase Page { get; }
        public NavigationPageBase OldPage { get; }
    }
    public delegate void SelectedPageChangedEventHandler(object sender, SelectedPageChangedEventArgs e);

    public class NavigationPageCollection : IEnumerable
    {
        readonly TabControl owner;
        internal NavigationPageCollection(TabControl owner) { this.owner = owner; }
        public int Count => owner.TabPages.Count;
        public NavigationPageBase this[int index] => (NavigationPageBase)owner.TabPages[index];
        public void Add(NavigationPageBase page) { if (!owner.TabPages.Contains(page)) owner.TabPages.Add(page); }
        public void AddRange(NavigationPageBase[] pages) { foreach (var p in pages) Add(p); }
        public void Remove(NavigationPageBase page) => owner.TabPages.Remove(page);
        public int IndexOf(NavigationPageBase page) => owner.TabPages.IndexOf(page);
        public IEnumerator GetEnumerator() => owner.TabPages.GetEnumerator();
    }

    /// <summary>Pages with tab headers (a TabControl).</summary>
    public class TabPane : TabControl, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        NavigationPageBase previous;
        public event SelectedPageChangedEventHandler SelectedPageChanged;
        public TabPane() { Pages = new NavigationPageCollection(this); }
        public NavigationPageCollection Pages { get; }
        public NavigationPageBase SelectedPage { get => SelectedTab as NavigationPageBase; set { if (value != null) SelectedTab = value; } }
        public int SelectedPageIndex { get => SelectedIndex; set => SelectedIndex = value; }
        public Size RegularSize { get; set; }
        public DefaultBoolean AllowCollapse { get; set; }
        public AppearanceObject AppearanceButton { get; } = new AppearanceObject();
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var now = SelectedPage; var prev = previous; previous = now;
            SelectedPageChanged?.Invoke(this, new SelectedPageChangedEventArgs(prev, now));
        }
    }
    public class NavigationPane : TabPane { }
    public class NavigationFrame : TabPane { }
}

namespace DevExpress.XtraWizard
{
    public enum WizardStyle { Wizard97, WizardAero }
    public enum Direction { Forward, Backward }

    public class WizardCommandButtonClickEventArgs : EventArgs
    {
        public WizardCommandButtonClickEventArgs(BaseWizardPage page) { Page = page; }
        public BaseWizardPage Page { get; }
        public bool Handled { get; set; }
    }
    public delegate void WizardCommandButtonClickEventHandler(object sender, WizardCommandButtonClickEventArgs e);
    public class WizardPageChangedEventArgs : EventArgs
    {
        public WizardPageChangedEventArgs(BaseWizardPage prevPage, BaseWizardPage page, Direction direction) { PrevPage = prevPage; Page = page; Direction = direction; }
        public BaseWizardPage Page { get; }
        public BaseWizardPage PrevPage { get; }
        public Direction Direction { get; }
    }
    public delegate void WizardPageChangedEventHandler(object sender, WizardPageChangedEventArgs e);
    public class WizardPageChangingEventArgs : CancelEventArgs
    {
        public WizardPageChangingEventArgs(BaseWizardPage prevPage, BaseWizardPage page, Direction direction) { PrevPage = prevPage; Page = page; Direction = direction; }
        public BaseWizardPage Page { get; set; }
        public BaseWizardPage PrevPage { get; }
        public Direction Direction { get; }
    }
    public delegate void WizardPageChangingEventHandler(object sender, WizardPageChangingEventArgs e);
    public class WizardPageValidatingEventArgs : EventArgs
    {
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; }
        public ErrorIconType ErrorIconType { get; set; }
        public Direction Direction { get; internal set; }
    }
    public enum ErrorIconType { Error, Warning, Information, None }
    public delegate void WizardPageValidatingEventHandler(object sender, WizardPageValidatingEventArgs e);

    /// <summary>A page of the wizard: a panel with its controls; AllowNext/AllowBack/AllowCancel/AllowFinish drive the buttons.</summary>
    public class BaseWizardPage : Panel
    {
        bool allowNext = true, allowBack = true, allowCancel = true, allowFinish = true, visible = true;
        public event EventHandler PageCommit;
        public event EventHandler PageInit;
        public event EventHandler PageRollback;
        public event WizardPageValidatingEventHandler PageValidating;
        internal WizardControl Owner => Parent as WizardControl;
        public bool AllowNext { get => allowNext; set { allowNext = value; Owner?.UpdateButtons(); } }
        public bool AllowBack { get => allowBack; set { allowBack = value; Owner?.UpdateButtons(); } }
        public bool AllowCancel { get => allowCancel; set { allowCancel = value; Owner?.UpdateButtons(); } }
        public bool AllowFinish { get => allowFinish; set { allowFinish = value; Owner?.UpdateButtons(); } }
        public new bool Visible { get => visible; set { visible = value; Owner?.UpdateButtons(); } }
        public string DescriptionText { get; set; } = "";
        public override string Text { get => base.Text; set { base.Text = value; Owner?.UpdateButtons(); } }
        internal void RaiseCommit() => PageCommit?.Invoke(this, EventArgs.Empty);
        internal void RaiseInit() => PageInit?.Invoke(this, EventArgs.Empty);
        internal void RaiseRollback() => PageRollback?.Invoke(this, EventArgs.Empty);
        internal bool RaiseValidating(Direction d)
        {
            var e = new WizardPageValidatingEventArgs { Direction = d };
            PageValidating?.Invoke(this, e);
            if (!e.Valid && !string.IsNullOrEmpty(e.ErrorText)) MessageBox.Show(e.ErrorText, Text);
            return e.Valid;
        }
    }
    public class WizardPage : BaseWizardPage { }
    public class WelcomeWizardPage : BaseWizardPage
    {
        public string IntroductionText { get; set; } = "";
        public string ProceedText { get; set; } = "";
    }
    public class CompletionWizardPage : BaseWizardPage
    {
        public string FinishText { get; set; } = "";
        public string ProceedText { get; set; } = "";
    }

    public class WizardPageCollection : CollectionBase
    {
        internal WizardControl Owner;
        public BaseWizardPage this[int index] => (BaseWizardPage)List[index];
        public int Add(BaseWizardPage page) => List.Contains(page) ? List.IndexOf(page) : List.Add(page);
        public void AddRange(BaseWizardPage[] pages) { foreach (var p in pages) Add(p); }
        public int IndexOf(BaseWizardPage page) => List.IndexOf(page);
        public bool Contains(BaseWizardPage page) => List.Contains(page);
        public void Remove(BaseWizardPage page) => List.Remove(page);
        protected override void OnInsertComplete(int index, object value)
        {
            var p = (BaseWizardPage)value;
            if (Owner != null && p.Parent != Owner) Owner.Controls.Add(p);
            Owner?.ShowSelected();
        }
    }

    /// <summary>Shows one page at a time with Back / Next (Finish) / Cancel buttons and raises the wizard's events.</summary>
    public class WizardControl : Control, ISupportInitialize
    {
        readonly Panel header = new Panel { Dock = DockStyle.Top, Height = 40 };
        readonly Label title = new Label { Dock = DockStyle.Fill, Font = new Font(SystemFonts.DefaultFont.FontFamily, 11f, FontStyle.Bold), TextAlign = ContentAlignment.MiddleLeft, Padding = new System.Windows.Forms.Padding(8, 0, 0, 0) };
        readonly FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft, Padding = new System.Windows.Forms.Padding(4) };
        readonly Button backButton = new Button { Width = 85 }, nextButton = new Button { Width = 85 }, cancelButton = new Button { Width = 85 };
        BaseWizardPage selected;
        string nextText = "Siguiente >", previousText = "< Atrás", cancelText = "Cancelar", finishText = "&Finalizar";

        public event WizardCommandButtonClickEventHandler NextClick;
        public event WizardCommandButtonClickEventHandler PrevClick;
        public event CancelEventHandler FinishClick;
        public event CancelEventHandler CancelClick;
        public event EventHandler HelpClick;
        public event WizardPageChangedEventHandler SelectedPageChanged;
        public event WizardPageChangingEventHandler SelectedPageChanging;

        public WizardControl()
        {
            Pages = new WizardPageCollection { Owner = this };
            header.Controls.Add(title);
            backButton.Text = previousText; nextButton.Text = nextText; cancelButton.Text = cancelText;
            buttons.Controls.AddRange(new Control[] { cancelButton, nextButton, backButton });
            Controls.Add(header); Controls.Add(buttons);
            backButton.Click += (s, e) => PerformBack();
            nextButton.Click += (s, e) => PerformNext();
            cancelButton.Click += (s, e) => PerformCancel();
            Dock = DockStyle.Fill;
        }
        public WizardPageCollection Pages { get; }
        /// <summary>
        /// WizardStyle, Image and HeaderImage are only stored. This stub always draws the same
        /// plain header with the page title, unlike DevExpress, which changes the look by
        /// WizardStyle and draws both images.
        /// </summary>
        public WizardStyle WizardStyle { get; set; }
        public string NextText { get => nextText; set { nextText = value; UpdateButtons(); } }
        public string PreviousText { get => previousText; set { previousText = value; UpdateButtons(); } }
        public string CancelText { get => cancelText; set { cancelText = value; UpdateButtons(); } }
        public string FinishText { get => finishText; set { finishText = value; UpdateButtons(); } }
        public string HelpText { get; set; }
        /// <summary>
        /// ShowHelpButton and HelpText are only stored, and HelpClick is never raised, since this
        /// stub has no Help button, unlike DevExpress.
        /// </summary>
        public bool ShowHelpButton { get; set; }
        public Image Image { get; set; }
        public Image HeaderImage { get; set; }
        public int TitleImageLayout { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public bool UseAcceptButton { get; set; } = true;
        public bool UseCancelButton { get; set; } = true;
        public DefaultBoolean AllowAutoScaling { get; set; }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is BaseWizardPage p) { p.Dock = DockStyle.Fill; p.BringToFront(); ShowSelected(); }
        }

        public BaseWizardPage SelectedPage
        {
            get => selected ?? FirstPage();
            set { if (value != null && value != selected) MoveTo(value, Pages.IndexOf(value) >= Pages.IndexOf(SelectedPage) ? Direction.Forward : Direction.Backward); }
        }
        public int SelectedPageIndex { get => Pages.IndexOf(SelectedPage); set { if (value >= 0 && value < Pages.Count) SelectedPage = Pages[value]; } }
        BaseWizardPage FirstPage() { foreach (BaseWizardPage p in Pages) if (p.Visible) return p; return null; }
        BaseWizardPage Step(BaseWizardPage from, int delta)
        {
            for (int i = Pages.IndexOf(from) + delta; i >= 0 && i < Pages.Count; i += delta) if (Pages[i].Visible) return Pages[i];
            return null;
        }
        bool IsLast(BaseWizardPage p) => p is CompletionWizardPage || Step(p, 1) == null;

        internal void ShowSelected()
        {
            var cur = SelectedPage;
            foreach (BaseWizardPage p in Pages) ((Control)p).Visible = p == cur;
            UpdateButtons();
        }
        internal void UpdateButtons()
        {
            var p = SelectedPage;
            if (p == null) return;
            title.Text = string.IsNullOrEmpty(p.Text) ? Text : p.Text;
            bool last = IsLast(p);
            backButton.Text = previousText; cancelButton.Text = cancelText;
            nextButton.Text = last ? finishText : nextText;
            backButton.Enabled = p.AllowBack && Step(p, -1) != null;
            nextButton.Enabled = last ? p.AllowFinish : p.AllowNext;
            cancelButton.Enabled = p.AllowCancel;
            backButton.Visible = !(p is WelcomeWizardPage);
            var form = FindForm();
            if (form != null) { if (UseAcceptButton) form.AcceptButton = nextButton; if (UseCancelButton) form.CancelButton = cancelButton; }
        }
        bool MoveTo(BaseWizardPage page, Direction d)
        {
            var prev = SelectedPage;
            var ce = new WizardPageChangingEventArgs(prev, page, d);
            SelectedPageChanging?.Invoke(this, ce);
            if (ce.Cancel || ce.Page == null) return false;
            selected = ce.Page;
            ShowSelected();
            selected.RaiseInit();
            SelectedPageChanged?.Invoke(this, new WizardPageChangedEventArgs(prev, selected, d));
            return true;
        }
        /// <summary>The Next (or Finish, on the last page) button.</summary>
        public void PerformNext()
        {
            var p = SelectedPage;
            if (p == null) return;
            if (IsLast(p)) { if (p.AllowFinish) PerformFinish(); return; }
            if (!p.AllowNext) return;
            var e = new WizardCommandButtonClickEventArgs(p);
            NextClick?.Invoke(this, e);
            if (e.Handled) return;
            if (!p.RaiseValidating(Direction.Forward)) return;
            p.RaiseCommit();
            var next = Step(p, 1);
            if (next != null) MoveTo(next, Direction.Forward);
        }
        public void PerformBack()
        {
            var p = SelectedPage;
            if (p == null || !p.AllowBack) return;
            var e = new WizardCommandButtonClickEventArgs(p);
            PrevClick?.Invoke(this, e);
            if (e.Handled) return;
            p.RaiseRollback();
            var prev = Step(p, -1);
            if (prev != null) MoveTo(prev, Direction.Backward);
        }
        public void PerformPrev() => PerformBack();
        public void PerformFinish()
        {
            var e = new CancelEventArgs();
            FinishClick?.Invoke(this, e);
            if (e.Cancel) return;
            SelectedPage?.RaiseCommit();
            var f = FindForm(); if (f != null) { f.DialogResult = DialogResult.OK; if (!f.Modal) f.Close(); }
        }
        public void PerformCancel()
        {
            var e = new CancelEventArgs();
            CancelClick?.Invoke(this, e);
            if (e.Cancel) return;
            var f = FindForm(); if (f != null) { f.DialogResult = DialogResult.Cancel; if (!f.Modal) f.Close(); }
        }
        public Button NextButton => nextButton;
        public Button BackButton => backButton;
        public Button CancelButton => cancelButton;
        public void BeginInit() { }
        public void EndInit() { ShowSelected(); }
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); UpdateButtons(); }
    }
}

namespace DevExpress.XtraWaitForm
{
    /// <summary>A small form showing a caption and a description while work runs.</summary>
    public class WaitForm : DevExpress.XtraEditors.XtraForm
    {
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            ControlBox = false;
            ClientSize = new Size(260, 66);
        }
        public string Caption { get; private set; } = "";
        public string Description { get; private set; } = "";
        public virtual void SetCaption(string caption) { Caption = caption; }
        public virtual void SetDescription(string description) { Description = description; }
        public virtual void ProcessCommand(Enum cmd, object arg) { }
        public bool ShowOnTopMode { get; set; }
    }

    /// <summary>A caption and description with a marquee bar.</summary>
    public class ProgressPanel : Control
    {
        readonly Label caption = new Label { Dock = DockStyle.Top, Height = 20, Font = new Font(SystemFonts.DefaultFont, FontStyle.Bold) };
        readonly Label description = new Label { Dock = DockStyle.Top, Height = 18 };
        readonly ProgressBar bar = new ProgressBar { Dock = DockStyle.Top, Height = 12, Style = ProgressBarStyle.Marquee };
        public ProgressPanel() { Controls.Add(bar); Controls.Add(description); Controls.Add(caption); Size = new Size(246, 66); }
        public string Caption { get => caption.Text; set => caption.Text = value; }
        public string Description { get => description.Text; set => description.Text = value; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDescription { get; } = new AppearanceObject();
        /// <summary>
        /// ShowDescription and ShowCaption are only stored, so both labels stay visible when they
        /// are False, unlike DevExpress, which hides them. The Appearance objects are not applied
        /// either.
        /// </summary>
        public bool ShowDescription { get; set; } = true;
        public bool ShowCaption { get; set; } = true;
        public int AnimationToTextDistance { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public bool AutoHeight { get; set; }
        public int ImageHorzOffset { get; set; }
    }
}

namespace DevExpress.XtraSplashScreen
{
    public enum ParentFormState { Locked, Unlocked }
    public enum SplashFormStartPosition { Default, Manual, CenterScreen }

    /// <summary>Shows / closes a wait form (an instance of the given form type) beside the parent form.</summary>
    public class SplashScreenManager : Component
    {
        readonly Form parent;
        readonly Type formType;
        Form form;
        public SplashScreenManager() { }
        public SplashScreenManager(IContainer container) { container?.Add(this); }
        /// <summary>
        /// useFadeIn and useFadeOut are ignored, so the form appears and closes without the fade
        /// DevExpress gives.
        /// </summary>
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { parent = parentForm; formType = splashFormType; }
        /// <summary>
        /// throwExceptionIfAlreadyOpened is ignored: a second ShowWaitForm while the form is
        /// visible just returns.
        /// </summary>
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut, bool throwExceptionIfAlreadyOpened) : this(parentForm, splashFormType, useFadeIn, useFadeOut) { }
        /// <summary>
        /// The ParentFormState is ignored, so the parent form is never locked while the wait form
        /// shows.
        /// </summary>
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut, ParentFormState state) : this(parentForm, splashFormType, useFadeIn, useFadeOut) { }
        /// <summary>
        /// ClosingDelay, SplashFormStartPosition and SplashFormLocation are only stored;
        /// ShowWaitForm always centers the form on screen.
        /// </summary>
        public int ClosingDelay { get; set; }
        public string ActiveSplashFormTypeInfo { get; set; }
        public SplashFormStartPosition SplashFormStartPosition { get; set; }
        public Point SplashFormLocation { get; set; }
        public bool IsSplashFormVisible => form != null && !form.IsDisposed && form.Visible;

        public void ShowWaitForm()
        {
            if (IsSplashFormVisible) return;
            try { form = formType != null ? (Form)Activator.CreateInstance(formType) : new DevExpress.XtraWaitForm.WaitForm(); }
            catch (Exception) { form = new DevExpress.XtraWaitForm.WaitForm(); }
            form.ShowInTaskbar = false;
            form.StartPosition = FormStartPosition.CenterScreen;
            // Unlike DevExpress, which runs the wait form on its own thread, this stub shows it on
            // the calling thread. While that thread works, the form repaints only through the
            // Refresh calls here and in the Set methods.
            form.Show();
            form.Refresh();
        }
        public void CloseWaitForm()
        {
            if (form == null) return;
            var f = form; form = null;
            if (!f.IsDisposed) { f.Close(); f.Dispose(); }
            if (parent != null && !parent.IsDisposed && parent.Visible) parent.Activate();
        }
        public void SetWaitFormCaption(string caption)
        {
            if (form is DevExpress.XtraWaitForm.WaitForm w) { w.SetCaption(caption); w.Refresh(); }
        }
        public void SetWaitFormDescription(string description)
        {
            if (form is DevExpress.XtraWaitForm.WaitForm w) { w.SetDescription(description); w.Refresh(); }
        }
        public void SendCommand(Enum cmd, object arg) { (form as DevExpress.XtraWaitForm.WaitForm)?.ProcessCommand(cmd, arg); }
        protected override void Dispose(bool disposing) { if (disposing) CloseWaitForm(); base.Dispose(disposing); }
    }
}
