// Stand-in for DevExpress WinForms: DevExpress.XtraBars (bar items, links, BarManager, bars, popup menus) and
// DevExpress.XtraBars.Ribbon (RibbonForm, RibbonControl, pages, groups, categories, status bar, application menu).
// Own code on System.Windows.Forms: the ribbon is a TabControl of pages, each group a ToolStrip of its item links;
// the status bar a StatusStrip. Clicking a button raises the item's ItemClick. No painting, skins or animation.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars.Ribbon;

namespace DevExpress.XtraBars
{
    /// <summary>
    /// Builds WinForms controls to show the bar and ribbon object models. A BarItem has no control
    /// of its own: each link turns it into a ToolStripItem through CreateView, and Attach records
    /// that view so Refresh can copy the caption, image and state onto it again. Link collections
    /// call back their owner on every change, which then fills its ToolStrip or menu again.
    /// RibbonControl only marks itself dirty while between BeginInit and EndInit, or before it has
    /// a handle, and rebuilds all tabs later. A Bar creates its strip only once its manager has a
    /// Form.
    /// </summary>
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }
    public enum BarItemLinkAlignment { Default, Left, Right, Far }
    public enum BarLinkUserDefines { None = 0, Caption = 1, Glyph = 2, PaintStyle = 4, Width = 8, KeyTip = 16, UserWidth = 32, RibbonStyle = 64 }
    public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
    public enum BarButtonStyle { Default, Check, DropDown, CheckDropDown }
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    public enum BarCanDockStyle { All = 31, Top = 2, Bottom = 8 }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class BarItemImageOptions
    {
        internal BarItem Owner;
        Image image, largeImage; int imageIndex = -1, largeImageIndex = -1;
        public Image Image { get => image; set { image = value; Owner?.Refresh(); } }
        public Image LargeImage { get => largeImage; set { largeImage = value; Owner?.Refresh(); } }
        public int ImageIndex { get => imageIndex; set { imageIndex = value; Owner?.Refresh(); } }
        public int LargeImageIndex { get => largeImageIndex; set { largeImageIndex = value; Owner?.Refresh(); } }
        public int DisabledImageIndex { get; set; } = -1;
        public int DisabledLargeImageIndex { get; set; } = -1;
        public Image DisabledImage { get; set; }
        public Image DisabledLargeImage { get; set; }
        public bool AllowGlyphSkinning { get; set; }
        public object Images { get; set; }
        public object SvgImage { get; set; }
    }

    /// <summary>A command of a ribbon / bar: caption, image, enabled, visibility and the ItemClick event.</summary>
    [DesignTimeVisible(false), ToolboxItem(false)]
    public class BarItem : Component
    {
        string caption = "";
        bool enabled = true;
        BarItemVisibility visibility;
        internal readonly List<ToolStripItem> views = new List<ToolStripItem>();
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemDoubleClick;
        public event ItemClickEventHandler ItemPress;

        public BarItem() { ImageOptions = new BarItemImageOptions { Owner = this }; }
        public string Name { get; set; } = "";
        public int Id { get; set; } = -1;
        public string Caption { get => caption; set { caption = value ?? ""; Refresh(); } }
        public bool Enabled { get => enabled; set { enabled = value; Refresh(); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; Refresh(); } }
        public BarItemImageOptions ImageOptions { get; }
        public Image Glyph { get => ImageOptions.Image; set => ImageOptions.Image = value; }
        public Image LargeGlyph { get => ImageOptions.LargeImage; set => ImageOptions.LargeImage = value; }
        public int ImageIndex { get => ImageOptions.ImageIndex; set => ImageOptions.ImageIndex = value; }
        public int LargeImageIndex { get => ImageOptions.LargeImageIndex; set => ImageOptions.LargeImageIndex = value; }
        public RibbonItemStyles RibbonStyle { get; set; } = RibbonItemStyles.All;
        public SuperToolTip SuperTip { get; set; }
        public string Hint { get; set; } = "";
        public string Description { get; set; } = "";
        public object Tag { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public BarShortcut ItemShortcut { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public BarItemAppearances ItemAppearance { get; } = new BarItemAppearances();
        public BarItemAppearances ItemInMenuAppearance { get; } = new BarItemAppearances();
        public BarItemLinkAlignment Alignment { get; set; }
        public int Width { get; set; }
        public bool CausesValidation { get; set; }
        public BarManager Manager { get; set; }
        public RibbonControl Ribbon { get; internal set; }
        public DefaultBoolean AllowHtmlText { get; set; }
        public bool IsVisible => visibility == BarItemVisibility.Always || visibility == BarItemVisibility.OnlyInRuntime;

        /// <summary>Raises ItemClick as a click on the item would (the item's handlers, then the ribbon's / manager's).</summary>
        public virtual void PerformClick() => PerformClick(null);
        public void PerformClick(BarItemLink link)
        {
            if (!enabled) return;
            OnClick(link);
            var e = new ItemClickEventArgs(this, link);
            ItemPress?.Invoke(this, e);
            ItemClick?.Invoke(this, e);
            Ribbon?.RaiseItemClick(e);
            Manager?.RaiseItemClick(e);
        }
        protected virtual void OnClick(BarItemLink link) { }
        public void Refresh() { foreach (var v in views) UpdateView(v); }
        public void ResetSuperTip() { SuperTip = null; }

        /// <summary>The image shown: large for large ribbon buttons, from the image collections by index when there is no image.</summary>
        internal Image GetImage(bool large)
        {
            Image img = large ? (ImageOptions.LargeImage ?? ImageOptions.Image) : (ImageOptions.Image ?? ImageOptions.LargeImage);
            if (img != null) return img;
            var lc = Ribbon?.LargeImages as ImageCollection; var sc = (Ribbon?.Images ?? Manager?.Images) as ImageCollection;
            if (large && lc != null && ImageOptions.LargeImageIndex >= 0) img = lc[ImageOptions.LargeImageIndex];
            if (img == null && sc != null && ImageOptions.ImageIndex >= 0) img = sc[ImageOptions.ImageIndex];
            return img;
        }

        /// <summary>Makes the WinForms item that shows this bar item (in a ribbon group, bar, status bar or menu).</summary>
        internal virtual ToolStripItem CreateView(BarItemLink link, bool large)
        {
            var b = new ToolStripButton();
            if (large) b.TextImageRelation = TextImageRelation.ImageAboveText;
            b.Click += (s, e) => PerformClick(link);
            return Attach(b, link, large);
        }
        internal ToolStripItem Attach(ToolStripItem v, BarItemLink link, bool large)
        {
            v.Tag = link;
            v.Name = Name;
            views.Add(v);
            v.Disposed += (s, e) => views.Remove(v);
            v.AccessibleName = large ? "L" : "S";
            UpdateView(v);
            return v;
        }
        internal virtual void UpdateView(ToolStripItem v)
        {
            var link = v.Tag as BarItemLink;
            v.Text = link != null && !string.IsNullOrEmpty(link.Caption) ? link.Caption : caption;
            v.Enabled = enabled;
            v.Visible = IsVisible && (link == null || link.Visible);
            var img = GetImage(v.AccessibleName == "L");
            v.Image = img;
            v.DisplayStyle = img != null ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Text;
            var tip = SuperTip?.ToString();
            v.ToolTipText = !string.IsNullOrEmpty(tip) ? tip : (string.IsNullOrEmpty(Hint) ? v.Text : Hint);
            if (Alignment == BarItemLinkAlignment.Right || Alignment == BarItemLinkAlignment.Far) v.Alignment = ToolStripItemAlignment.Right;
        }
    }

    public class BarItemAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Disabled { get; } = new AppearanceObject();
    }

    public class BarShortcut
    {
        public BarShortcut(Keys key) { Key = key; }
        /// <summary>
        /// The second key is dropped, so a two-key chord becomes a single-key shortcut here, while
        /// DevExpress keeps both keys as a key sequence.
        /// </summary>
        public BarShortcut(Keys key1, Keys key2) { Key = key1; }
        public Keys Key { get; }
        public static readonly BarShortcut Empty = new BarShortcut(Keys.None);
    }

    public class BarBaseButtonItem : BarItem
    {
        bool down;
        public event ItemClickEventHandler DownChanged;
        public bool Down { get => down; set { if (down == value) return; down = value; Refresh(); DownChanged?.Invoke(this, new ItemClickEventArgs(this, null)); } }
        public int GroupIndex { get; set; }
        public bool AllowAllUp { get; set; }
        public bool ActAsDropDown { get; set; }
        internal override void UpdateView(ToolStripItem v)
        {
            base.UpdateView(v);
            if (v is ToolStripButton b) b.Checked = down;
        }
    }

    public class BarButtonItem : BarBaseButtonItem
    {
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Manager = manager; Caption = caption; manager?.Items.Add(this); }
        public BarButtonItem(BarManager manager, string caption, int imageIndex) : this(manager, caption) { ImageIndex = imageIndex; }
        public BarButtonStyle ButtonStyle { get; set; }
        public PopupMenu DropDownControl { get; set; }
        public bool DropDownEnabled { get; set; } = true;
        protected override void OnClick(BarItemLink link)
        {
            if (ButtonStyle == BarButtonStyle.Check || ButtonStyle == BarButtonStyle.CheckDropDown) Down = !Down;
        }
        internal override ToolStripItem CreateView(BarItemLink link, bool large)
        {
            if (DropDownControl == null) return base.CreateView(link, large);
            var b = new ToolStripSplitButton();
            if (large) b.TextImageRelation = TextImageRelation.ImageAboveText;
            b.ButtonClick += (s, e) => PerformClick(link);
            b.DropDownOpening += (s, e) => DropDownControl.Fill(b.DropDownItems);
            b.DropDownItems.Add(new ToolStripMenuItem());
            return Attach(b, link, large);
        }
    }
    public class BarLargeButtonItem : BarButtonItem { }

    public class BarCheckItem : BarBaseButtonItem
    {
        public event ItemClickEventHandler CheckedChanged;
        public BarCheckItem() { DownChanged += (s, e) => CheckedChanged?.Invoke(this, e); }
        public BarCheckItem(BarManager manager, bool check) : this() { Manager = manager; Checked = check; }
        public bool Checked { get => Down; set => Down = value; }
        public DevExpress.XtraBars.BarCheckStyles CheckBoxVisibility { get; set; }
        protected override void OnClick(BarItemLink link) { Down = !Down; }
    }
    public enum BarCheckStyles { Standard, None, BeforeText, AfterText }

    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
        public BarStaticItemSize AutoSize { get; set; } = BarStaticItemSize.Content;
        public bool ShowImageInToolbar { get; set; } = true;
        public bool AllowRightClickInMenu { get; set; }
        internal override ToolStripItem CreateView(BarItemLink link, bool large)
        {
            var l = new ToolStripLabel();
            l.Click += (s, e) => PerformClick(link);
            return Attach(l, link, false);
        }
    }
    public enum BarStaticItemSize { None, Content, Spring }
    public class BarHeaderItem : BarStaticItem { }

    /// <summary>A sub menu: its links drop down.</summary>
    public class BarSubItem : BarItem
    {
        public BarSubItem() { ItemLinks = new BarItemLinkCollection(null); }
        public BarSubItem(BarManager manager, string caption) : this() { Manager = manager; Caption = caption; manager?.Items.Add(this); }
        public BarItemLinkCollection ItemLinks { get; }
        public LinksInfo LinksPersistInfo => ItemLinks.PersistInfo;
        public BarMenuAppearance MenuAppearance { get; } = new BarMenuAppearance();
        public void AddItem(BarItem item) => ItemLinks.Add(item);
        public void AddItems(BarItem[] items) { foreach (var i in items) ItemLinks.Add(i); }
        internal override ToolStripItem CreateView(BarItemLink link, bool large)
        {
            var b = new ToolStripDropDownButton();
            if (large) b.TextImageRelation = TextImageRelation.ImageAboveText;
            b.DropDownOpening += (s, e) => { ItemLinks.FillMenu(b.DropDownItems); PerformClick(link); };
            b.DropDownItems.Add(new ToolStripMenuItem());
            return Attach(b, link, large);
        }
    }
    public class BarMenuAppearance { public AppearanceObject Menu { get; } = new AppearanceObject(); }

    /// <summary>An editor in a bar: Edit (a repository item) shows EditValue.</summary>
    public class BarEditItem : BarItem
    {
        object editValue;
        public event EventHandler EditValueChanged;
        public event EventHandler ShownEditor;
        public DevExpress.XtraEditors.Repository.RepositoryItem Edit { get; set; }
        public object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                foreach (var v in views) if (v is ToolStripControlHost h && h.Control is DevExpress.XtraEditors.BaseEdit be && !Equals(be.EditValue, value)) be.EditValue = value;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public int EditWidth { get; set; }
        public int EditHeight { get; set; }
        internal override ToolStripItem CreateView(BarItemLink link, bool large)
        {
            var editor = Edit?.CreateEditor() ?? new DevExpress.XtraEditors.TextEdit();
            editor.EditValue = editValue;
            editor.EditValueChanged += (s, e) => EditValue = editor.EditValue;
            editor.Width = EditWidth > 0 ? EditWidth : (Width > 0 ? Width : 100);
            var h = new ToolStripControlHost(editor);
            return Attach(h, link, false);
        }
        internal override void UpdateView(ToolStripItem v)
        {
            v.Enabled = Enabled;
            v.Visible = IsVisible;
        }
    }

    public class BarItemLink
    {
        internal BarItemLink(BarItem item) { Item = item; }
        public BarItem Item { get; }
        public bool BeginGroup { get; set; }
        public string Caption { get; set; }
        public bool Visible { get; set; } = true;
        public object Data { get; set; }
        public BarItemLinkCollection Links { get; internal set; }
        /// <summary>
        /// Does nothing here, whereas in DevExpress it moves keyboard focus to the link.
        /// </summary>
        public void Focus() { }
    }

    public class LinkPersistInfo
    {
        public LinkPersistInfo() { }
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption) { Item = item; UserDefine = userDefine; UserCaption = caption; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup) : this(userDefine, item, caption) { BeginGroup = beginGroup; }
        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        public BarLinkUserDefines UserDefine { get; set; }
        public string UserCaption { get; set; }
    }

    public class LinksInfo : CollectionBase
    {
        internal BarItemLinkCollection Owner;
        public LinkPersistInfo this[int index] => (LinkPersistInfo)List[index];
        public int Add(LinkPersistInfo info) => List.Add(info);
        public void AddRange(LinkPersistInfo[] infos) { foreach (var i in infos) List.Add(i); }
        protected override void OnInsertComplete(int index, object value)
        {
            var info = (LinkPersistInfo)value;
            if (info.Item == null || Owner == null) return;
            var link = Owner.Add(info.Item, info.BeginGroup);
            if ((info.UserDefine & BarLinkUserDefines.Caption) != 0) link.Caption = info.UserCaption;
        }
    }

    /// <summary>The links of a group, bar, sub item, popup menu or status bar.</summary>
    public class BarItemLinkCollection : IEnumerable
    {
        readonly List<BarItemLink> links = new List<BarItemLink>();
        readonly Action changed;
        internal BarItemLinkCollection(Action changed) { this.changed = changed; PersistInfo = new LinksInfo { Owner = this }; }
        internal LinksInfo PersistInfo { get; }
        public int Count => links.Count;
        public BarItemLink this[int index] => links[index];
        public BarItemLink Add(BarItem item) => Add(item, false);
        public BarItemLink Add(BarItem item, bool beginGroup)
        {
            var l = new BarItemLink(item) { BeginGroup = beginGroup, Links = this };
            links.Add(l); changed?.Invoke(); return l;
        }
        /// <summary>
        /// The key tip is ignored and the link is added without one, while DevExpress assigns it to
        /// the new link.
        /// </summary>
        public BarItemLink Add(BarItem item, string keyTip) => Add(item, false);
        public void AddRange(BarItem[] items) { foreach (var i in items) Add(i); }
        public void Insert(int index, BarItem item) { links.Insert(index, new BarItemLink(item) { Links = this }); changed?.Invoke(); }
        public void Remove(BarItem item) { links.RemoveAll(l => l.Item == item); changed?.Invoke(); }
        public void Remove(BarItemLink link) { links.Remove(link); changed?.Invoke(); }
        public void Clear() { links.Clear(); changed?.Invoke(); }
        public bool Contains(BarItem item) => links.Exists(l => l.Item == item);
        public IEnumerator GetEnumerator() => links.GetEnumerator();
        internal List<BarItemLink> List => links;

        /// <summary>Fills a ToolStrip with one item per visible link (separators before BeginGroup links).</summary>
        internal void FillStrip(ToolStripItemCollection target, bool large)
        {
            foreach (var l in links)
            {
                if (l.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                bool big = large && (l.Item.RibbonStyle & RibbonItemStyles.Large) != 0 && l.Item.RibbonStyle != RibbonItemStyles.All;
                target.Add(l.Item.CreateView(l, big));
            }
        }
        /// <summary>Fills a drop-down menu with menu items for the links.</summary>
        internal void FillMenu(ToolStripItemCollection target)
        {
            target.Clear();
            foreach (var l in links)
            {
                if (l.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                if (l.Item is BarSubItem sub)
                {
                    var m = new ToolStripMenuItem();
                    m.DropDownOpening += (s, e) => sub.ItemLinks.FillMenu(m.DropDownItems);
                    m.DropDownItems.Add(new ToolStripMenuItem());
                    target.Add(sub.Attach(m, l, false));
                }
                else if (l.Item is BarStaticItem || l.Item is BarEditItem) target.Add(l.Item.CreateView(l, false));
                else
                {
                    var item = l.Item; var link = l;
                    var m = new ToolStripMenuItem();
                    m.Click += (s, e) => item.PerformClick(link);
                    target.Add(item.Attach(m, l, false));
                }
            }
        }
    }

    /// <summary>The items of a BarManager / RibbonControl.</summary>
    public class BarItems : CollectionBase
    {
        internal Action<BarItem> Added;
        public BarItem this[int index] => (BarItem)List[index];
        public BarItem this[string name] { get { foreach (BarItem i in List) if (i.Name == name) return i; return null; } }
        public int Add(BarItem item) => List.Contains(item) ? List.IndexOf(item) : List.Add(item);
        public void AddRange(BarItem[] items) { foreach (var i in items) if (i != null) Add(i); }
        public bool Contains(BarItem item) => List.Contains(item);
        public void Remove(BarItem item) => List.Remove(item);
        public int IndexOf(BarItem item) => List.IndexOf(item);
        public BarItem FindById(int id) { foreach (BarItem i in List) if (i.Id == id) return i; return null; }
        protected override void OnInsertComplete(int index, object value) => Added?.Invoke((BarItem)value);
    }

    /// <summary>A context menu of bar item links.</summary>
    public class PopupMenu : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        ContextMenuStrip strip;
        public PopupMenu() { ItemLinks = new BarItemLinkCollection(null); }
        public PopupMenu(IContainer container) : this() { container?.Add(this); }
        public PopupMenu(BarManager manager) : this() { Manager = manager; }
        public string Name { get; set; } = "";
        public BarItemLinkCollection ItemLinks { get; }
        public LinksInfo LinksPersistInfo => ItemLinks.PersistInfo;
        public RibbonControl Ribbon { get; set; }
        public BarManager Manager { get; set; }
        public AppearanceObject MenuAppearance { get; } = new AppearanceObject();
        public event CancelEventHandler BeforePopup;
        public event EventHandler Popup;
        public event EventHandler CloseUp;
        public void AddItem(BarItem item) => ItemLinks.Add(item);
        public void AddItems(BarItem[] items) { foreach (var i in items) ItemLinks.Add(i); }
        public void ClearLinks() => ItemLinks.Clear();
        internal void Fill(ToolStripItemCollection target) => ItemLinks.FillMenu(target);
        public void ShowPopup(Point screenPoint)
        {
            var ce = new CancelEventArgs(); BeforePopup?.Invoke(this, ce); if (ce.Cancel) return;
            strip?.Dispose();
            strip = new ContextMenuStrip();
            Fill(strip.Items);
            strip.Closed += (s, e) => CloseUp?.Invoke(this, EventArgs.Empty);
            Popup?.Invoke(this, EventArgs.Empty);
            strip.Show(screenPoint);
        }
        /// <summary>
        /// The manager argument is ignored and the menu opens the same way as the overload without
        /// it, while DevExpress uses the given manager to show the menu.
        /// </summary>
        public void ShowPopup(BarManager manager, Point screenPoint) => ShowPopup(screenPoint);
        public void HidePopup() { strip?.Close(); }
        public bool Visible => strip != null && strip.Visible;
    }
    public class PopupMenuBase : PopupMenu { }

    public class BarDockControl : Control
    {
        public BarDockControl() { Height = 0; }
        public BarManager Manager { get; set; }
    }

    public class BarOptions
    {
        public bool DrawDragBorder { get; set; } = true;
        public bool UseWholeRow { get; set; }
        public bool AllowQuickCustomization { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool DrawSizeGrip { get; set; }
    }

    /// <summary>A toolbar of a BarManager: a ToolStrip in the dock control of its side.</summary>
    public class Bar
    {
        ToolStrip strip;
        public Bar() { ItemLinks = new BarItemLinkCollection(() => Rebuild()); }
        public Bar(BarManager manager) : this() { Manager = manager; manager?.Bars.Add(this); }
        public Bar(BarManager manager, string name) : this(manager) { BarName = name; Text = name; }
        public string BarName { get; set; } = "";
        public string Text { get; set; } = "";
        public BarManager Manager { get; set; }
        public BarDockStyle DockStyle { get; set; } = BarDockStyle.Top;
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public bool Visible { get; set; } = true;
        public BarOptions OptionsBar { get; } = new BarOptions();
        public BarItemLinkCollection ItemLinks { get; }
        public LinksInfo LinksPersistInfo => ItemLinks.PersistInfo;
        public Point FloatLocation { get; set; }
        public void AddItem(BarItem item) => ItemLinks.Add(item);
        public void AddItems(BarItem[] items) { foreach (var i in items) ItemLinks.Add(i); }
        internal void Rebuild()
        {
            var form = Manager?.Form;
            if (form == null) return;
            if (strip == null)
            {
                // Only Bottom gets a bottom StatusStrip. Left, Right, None and Standalone bars are
                // all docked at the top, unlike DevExpress, which docks Left and Right bars
                // vertically. The strip is created once, so changing DockStyle later has no
                // effect.
                strip = DockStyle == BarDockStyle.Bottom ? new StatusStrip() : (ToolStrip)new ToolStrip();
                strip.Dock = DockStyle == BarDockStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom : System.Windows.Forms.DockStyle.Top;
                form.Controls.Add(strip);
            }
            strip.Items.Clear();
            ItemLinks.FillStrip(strip.Items, false);
            strip.Visible = Visible;
        }
    }

    public class Bars : CollectionBase
    {
        public Bar this[int index] => (Bar)List[index];
        public Bar this[string name] { get { foreach (Bar b in List) if (b.BarName == name) return b; return null; } }
        public int Add(Bar bar) => List.Contains(bar) ? List.IndexOf(bar) : List.Add(bar);
        public void AddRange(Bar[] bars) { foreach (var b in bars) Add(b); }
    }

    public class BarAndDockingController : Component
    {
        public BarAndDockingController() { }
        public BarAndDockingController(IContainer container) { container?.Add(this); }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    /// <summary>Holds the bars and items of a form; raises ItemClick for any of its items.</summary>
    public class BarManager : Component, ISupportInitialize, DevExpress.Utils.Menu.IDXMenuManager
    {
        Control form;
        public event ItemClickEventHandler ItemClick;
        public BarManager() { Items.Added = i => i.Manager = this; }
        public BarManager(IContainer container) : this() { container?.Add(this); }
        public Bars Bars { get; } = new Bars();
        public BarItems Items { get; } = new BarItems();
        public List<BarDockControl> DockControls { get; } = new List<BarDockControl>();
        public Control Form { get => form; set { form = value; foreach (Bar b in Bars) b.Rebuild(); } }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public int MaxItemId { get; set; }
        public BarAndDockingController Controller { get; set; }
        public bool AllowCustomization { get; set; }
        public bool AllowQuickCustomization { get; set; }
        public bool AllowShowToolbarsPopup { get; set; }
        public bool ShowScreenTipsInToolbars { get; set; } = true;
        public ToolTipController ToolTipController { get; set; }
        internal void RaiseItemClick(ItemClickEventArgs e) => ItemClick?.Invoke(this, e);
        public void BeginInit() { }
        public void EndInit() { foreach (Bar b in Bars) b.Rebuild(); }
        public void BeginUpdate() { }
        public void EndUpdate() { foreach (Bar b in Bars) b.Rebuild(); }
        public void ForceInitialize() { foreach (Bar b in Bars) b.Rebuild(); }
    }
}

namespace DevExpress.XtraBars.Ribbon
{
    [Flags]
    public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2, SmallWithoutText = 4, All = 7 }
    public enum RibbonControlStyle { Default, Office2007, Office2010, Office2013, MacOffice, TabletOffice, OfficeUniversal, Office2019 }
    public enum RibbonPageCategoryAlignment { Default, Left, Right }
    public enum RibbonQuickAccessToolbarLocation { Default, Above, Below, Hidden }
    public enum ShowPageHeadersMode { Default, Show, Hide, ShowOnMultiplePages }

    public class RibbonPageGroup : Component
    {
        string text = "";
        bool visible = true;
        public RibbonPageGroup() { ItemLinks = new BarItemLinkCollection(() => Page?.Ribbon?.RequestRebuild()); }
        public RibbonPageGroup(string text) : this() { Text = text; }
        public string Name { get; set; } = "";
        public string Text { get => text; set { text = value ?? ""; Page?.Ribbon?.RequestRebuild(); } }
        public bool Visible { get => visible; set { visible = value; Page?.Ribbon?.RequestRebuild(); } }
        public bool ShowCaptionButton { get; set; }
        public DefaultBoolean CaptionButtonVisible { get; set; }
        public bool AllowTextClipping { get; set; } = true;
        public bool AllowMinimize { get; set; } = true;
        public Image Glyph { get; set; }
        public object Tag { get; set; }
        public BarItemLinkCollection ItemLinks { get; }
        public RibbonPage Page { get; internal set; }
        public RibbonControl Ribbon => Page?.Ribbon;
    }

    public class RibbonPageGroupCollection : CollectionBase
    {
        internal RibbonPage Page;
        public RibbonPageGroup this[int index] => (RibbonPageGroup)List[index];
        public RibbonPageGroup this[string text] { get { foreach (RibbonPageGroup g in List) if (g.Text == text) return g; return null; } }
        public int Add(RibbonPageGroup group) => List.Add(group);
        public RibbonPageGroup Add(string text) { var g = new RibbonPageGroup(text); List.Add(g); return g; }
        public void AddRange(RibbonPageGroup[] groups) { foreach (var g in groups) List.Add(g); }
        public void Remove(RibbonPageGroup group) => List.Remove(group);
        public bool Contains(RibbonPageGroup group) => List.Contains(group);
        public RibbonPageGroup GetGroupByName(string name) { foreach (RibbonPageGroup g in List) if (g.Name == name) return g; return null; }
        protected override void OnInsertComplete(int index, object value) { ((RibbonPageGroup)value).Page = Page; Page?.Ribbon?.RequestRebuild(); }
        protected override void OnRemoveComplete(int index, object value) { Page?.Ribbon?.RequestRebuild(); }
    }

    public class RibbonPage : Component
    {
        string text = "";
        bool visible = true;
        public RibbonPage() { Groups = new RibbonPageGroupCollection { Page = this }; }
        public RibbonPage(string text) : this() { Text = text; }
        public string Name { get; set; } = "";
        public string Text { get => text; set { text = value ?? ""; Ribbon?.RequestRebuild(); } }
        public bool Visible { get => visible; set { visible = value; Ribbon?.RequestRebuild(); } }
        public RibbonPageGroupCollection Groups { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public Image Image { get; set; }
        public object Tag { get; set; }
        public RibbonPageCategory Category { get; internal set; }
        public RibbonControl Ribbon { get; internal set; }
        public int PageIndex => Ribbon == null ? -1 : Ribbon.AllPages().IndexOf(this);
        public RibbonPageGroup GetGroupByName(string name) => Groups.GetGroupByName(name);
    }

    public class RibbonPageCollection : CollectionBase
    {
        internal RibbonControl Ribbon;
        internal RibbonPageCategory Category;
        public RibbonPage this[int index] => (RibbonPage)List[index];
        public RibbonPage this[string text] { get { foreach (RibbonPage p in List) if (p.Text == text) return p; return null; } }
        public int Add(RibbonPage page) => List.Add(page);
        public RibbonPage Add(string text) { var p = new RibbonPage(text); List.Add(p); return p; }
        public void AddRange(RibbonPage[] pages) { foreach (var p in pages) List.Add(p); }
        public void Insert(int index, RibbonPage page) => List.Insert(index, page);
        public void Remove(RibbonPage page) => List.Remove(page);
        public bool Contains(RibbonPage page) => List.Contains(page);
        public int IndexOf(RibbonPage page) => List.IndexOf(page);
        public RibbonPage GetPageByName(string name) { foreach (RibbonPage p in List) if (p.Name == name) return p; return null; }
        protected override void OnInsertComplete(int index, object value)
        {
            var p = (RibbonPage)value;
            if (Category != null) p.Category = Category;
            var r = Ribbon ?? Category?.Ribbon;
            p.Ribbon = r; r?.RequestRebuild();
        }
        protected override void OnRemoveComplete(int index, object value) { (Ribbon ?? Category?.Ribbon)?.RequestRebuild(); }
        internal void SetRibbon(RibbonControl r) { foreach (RibbonPage p in List) p.Ribbon = r; }
    }

    public class RibbonPageCategory : Component
    {
        public RibbonPageCategory() { Pages = new RibbonPageCollection { Category = this }; }
        public RibbonPageCategory(string text, Color color) : this() { Text = text; Color = color; }
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public Color Color { get; set; }
        public bool Visible { get => visible; set { visible = value; Ribbon?.RequestRebuild(); } }
        bool visible = true;
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public RibbonPageCollection Pages { get; }
        RibbonControl ribbon;
        public RibbonControl Ribbon { get => ribbon; internal set { ribbon = value; Pages.SetRibbon(value); } }
    }

    public class RibbonPageCategoryCollection : CollectionBase
    {
        internal RibbonControl Ribbon;
        public RibbonPageCategory this[int index] => (RibbonPageCategory)List[index];
        public int Add(RibbonPageCategory c) => List.Add(c);
        public void AddRange(RibbonPageCategory[] cs) { foreach (var c in cs) List.Add(c); }
        protected override void OnInsertComplete(int index, object value) { ((RibbonPageCategory)value).Ribbon = Ribbon; Ribbon?.RequestRebuild(); }
    }

    public class RibbonQuickAccessToolbar
    {
        public RibbonQuickAccessToolbar() { ItemLinks = new BarItemLinkCollection(null); }
        public bool ShowCustomizeItem { get; set; } = true;
        public BarItemLinkCollection ItemLinks { get; }
    }

    public class RibbonExpandCollapseItem : BarButtonItem
    {
        public RibbonExpandCollapseItem() { Name = "ExpandCollapseItem"; Visibility = BarItemVisibility.Never; }
    }

    public class BarEditItemImageOptions : BarItemImageOptions { }
    public class RibbonSearchEditItem : BarEditItem
    {
        public RibbonSearchEditItem() { Name = "SearchEditItem"; Visibility = BarItemVisibility.Never; }
    }

    public class RibbonApplicationButtonImageOptions { public Image Image { get; set; } public object SvgImage { get; set; } }
    public class RibbonOptionsPageCategories { public RibbonPageCategoryAlignment Alignment { get; set; } public bool ShowCaptions { get; set; } = true; }
    public class RibbonOptionsTouch { public bool ShowTouchUISelectorInQAT { get; set; } }

    public class RibbonPageChangingEventArgs : CancelEventArgs
    {
        public RibbonPageChangingEventArgs(RibbonPage page) { Page = page; }
        public RibbonPage Page { get; }
    }
    public delegate void RibbonPageChangingEventHandler(object sender, RibbonPageChangingEventArgs e);

    /// <summary>The ribbon: a tab per visible page; on each, a box per group holding a ToolStrip of the group's links.</summary>
    public class RibbonControl : Control, ISupportInitialize, DevExpress.Utils.Menu.IDXMenuManager
    {
        readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        bool dirty = true;
        int initCount;
        bool building;
        RibbonPage selectedPage;
        int shownHeight;
        public event ItemClickEventHandler ItemClick;
        public event EventHandler SelectedPageChanged;
        public event RibbonPageChangingEventHandler SelectedPageChanging;
        public event EventHandler MinimizedChanged;

        public RibbonControl()
        {
            Dock = DockStyle.Top;
            Height = 120;
            Pages = new RibbonPageCollection { Ribbon = this };
            PageCategories = new RibbonPageCategoryCollection { Ribbon = this };
            Items.Added = i => i.Ribbon = this;
            Items.AddRange(new BarItem[] { ExpandCollapseItem, SearchEditItem });
            Controls.Add(tabs);
            tabs.SelectedIndexChanged += (s, e) =>
            {
                if (building) return;
                FitHeight();
                selectedPage = tabs.SelectedTab?.Tag as RibbonPage;
                SelectedPageChanged?.Invoke(this, EventArgs.Empty);
            };
        }
        public RibbonControl(IContainer container) : this() { }

        public RibbonPageCollection Pages { get; }
        public RibbonPageCategoryCollection PageCategories { get; }
        public BarItems Items { get; } = new BarItems();
        public DevExpress.XtraEditors.Repository.RepositoryItemCollection RepositoryItems { get; } = new DevExpress.XtraEditors.Repository.RepositoryItemCollection();
        public RibbonExpandCollapseItem ExpandCollapseItem { get; } = new RibbonExpandCollapseItem();
        public RibbonSearchEditItem SearchEditItem { get; } = new RibbonSearchEditItem();
        public RibbonQuickAccessToolbar Toolbar { get; } = new RibbonQuickAccessToolbar();
        public RibbonApplicationButtonImageOptions ApplicationButtonImageOptions { get; } = new RibbonApplicationButtonImageOptions();
        public RibbonOptionsPageCategories OptionsPageCategories { get; } = new RibbonOptionsPageCategories();
        public RibbonOptionsTouch OptionsTouch { get; } = new RibbonOptionsTouch();
        public object ApplicationButtonDropDownControl { get; set; }
        public string ApplicationButtonText { get; set; }
        public string ApplicationCaption { get; set; }
        public string ApplicationDocumentCaption { get; set; }
        public Image ApplicationIcon { get; set; }
        public RibbonStatusBar StatusBar { get; set; }
        public object LargeImages { get; set; }
        public object Images { get; set; }
        public int MaxItemId { get; set; }
        public RibbonControlStyle RibbonStyle { get; set; }
        /// <summary>
        /// Only stores the value. Setting it never collapses the ribbon and never raises
        /// MinimizedChanged, unlike DevExpress, where it hides the page contents.
        /// </summary>
        public bool Minimized { get; set; }
        public DefaultBoolean ShowApplicationButton { get; set; }
        public bool ShowToolbarCustomizeItem { get; set; }
        public DefaultBoolean ShowExpandCollapseButton { get; set; }
        public DefaultBoolean ShowSearchItem { get; set; }
        public bool ShowCategoryInCaption { get; set; } = true;
        public ShowPageHeadersMode ShowPageHeadersMode { get; set; }
        public RibbonQuickAccessToolbarLocation ToolbarLocation { get; set; }
        public bool AllowMinimizeRibbon { get; set; } = true;
        public bool AllowCustomization { get; set; }
        public bool AutoSizeItems { get; set; }
        public bool AllowTrimPageText { get; set; }
        public object MdiMergeStyle { get; set; }
        /// <summary>
        /// Always null here, while a DevExpress ribbon returns its own internal bar manager.
        /// </summary>
        public BarManager Manager => null;
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public ToolTipController ToolTipController { get; set; }

        public RibbonPage SelectedPage
        {
            get => selectedPage ?? (tabs.SelectedTab?.Tag as RibbonPage) ?? FirstVisiblePage();
            set
            {
                if (value == selectedPage) return;
                var ce = new RibbonPageChangingEventArgs(value); SelectedPageChanging?.Invoke(this, ce); if (ce.Cancel) return;
                selectedPage = value;
                foreach (TabPage tp in tabs.TabPages) if (tp.Tag == value) tabs.SelectedTab = tp;
                SelectedPageChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        RibbonPage FirstVisiblePage() { foreach (var p in AllPages()) if (p.Visible) return p; return null; }

        /// <summary>Every page: the ribbon's own, then those of its categories.</summary>
        internal List<RibbonPage> AllPages()
        {
            var list = new List<RibbonPage>();
            foreach (RibbonPage p in Pages) list.Add(p);
            foreach (RibbonPageCategory c in PageCategories) if (c.Visible) foreach (RibbonPage p in c.Pages) list.Add(p);
            return list;
        }
        public RibbonPage[] TotalPageCategory => AllPages().ToArray();
        internal void RaiseItemClick(ItemClickEventArgs e) => ItemClick?.Invoke(this, e);

        internal void RequestRebuild()
        {
            dirty = true;
            if (initCount == 0 && IsHandleCreated) Rebuild();
        }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); if (dirty) Rebuild(); }
        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; RequestRebuild(); }
        public void ForceInitialize() => Rebuild();
        public void Minimize() { }

        /// <summary>Makes the tabs, group boxes and buttons again from Pages / groups / links.</summary>
        public void Rebuild()
        {
            dirty = false;
            building = true;
            var keep = selectedPage;
            try
            {
                tabs.SuspendLayout();
                foreach (TabPage old in tabs.TabPages) old.Dispose();
                tabs.TabPages.Clear();
                foreach (var page in AllPages())
                {
                    if (!page.Visible) continue;
                    var tp = new TabPage(page.Text) { Tag = page, Name = page.Name, UseVisualStyleBackColor = true };
                    var flow = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = true, AutoScroll = true, FlowDirection = FlowDirection.LeftToRight };
                    foreach (RibbonPageGroup g in page.Groups)
                    {
                        if (!g.Visible) continue;
                        var box = new GroupBox { Text = g.Text, Name = g.Name, Padding = new System.Windows.Forms.Padding(2), Margin = new System.Windows.Forms.Padding(2) };
                        var strip = new ToolStrip { Dock = DockStyle.None, GripStyle = ToolStripGripStyle.Hidden, AutoSize = true, CanOverflow = false, Location = new Point(3, 16), BackColor = SystemColors.Control, RenderMode = ToolStripRenderMode.System, ShowItemToolTips = true };
                        strip.SuspendLayout();
                        g.ItemLinks.FillStrip(strip.Items, true);
                        strip.ResumeLayout();
                        box.Controls.Add(strip);
                        int captionWidth = TextRenderer.MeasureText(g.Text, box.Font).Width + 12;
                        Action fit = () => { var ps = strip.PreferredSize; box.Size = new Size(Math.Max(ps.Width + 8, captionWidth), ps.Height + 22); };
                        fit();
                        strip.SizeChanged += (s, e) => fit();
                        box.LocationChanged += (s, e) => FitHeight(); box.SizeChanged += (s, e) => FitHeight();
                        flow.Controls.Add(box);
                    }
                    flow.SizeChanged += (s, e) => FitHeight();
                    tp.Controls.Add(flow);
                    tabs.TabPages.Add(tp);
                }
                if (keep != null) foreach (TabPage tp in tabs.TabPages) if (tp.Tag == keep) tabs.SelectedTab = tp;
                tabs.ResumeLayout();
                // A ribbon without pages (a child form whose commands live elsewhere) takes no room.
                if (tabs.TabPages.Count == 0) { if (Height > 0) { shownHeight = Height; Height = 0; } }
                else if (Height == 0) Height = shownHeight > 0 ? shownHeight : 120;
            }
            finally { building = false; }
            FitHeight();
        }
        /// <summary>The groups wrap into rows; the ribbon takes the height of the shown page's rows, so every group can be reached.</summary>
        void FitHeight()
        {
            var flow = tabs.SelectedTab != null && tabs.SelectedTab.Controls.Count > 0 ? tabs.SelectedTab.Controls[0] as ScrollableControl : null;
            if (building || flow == null || flow.Controls.Count == 0) return;
            int bottom = 0, right = 0;
            foreach (Control c in flow.Controls) { bottom = Math.Max(bottom, c.Bottom + c.Margin.Bottom - flow.AutoScrollPosition.Y); right = Math.Max(right, c.Right + c.Margin.Right - flow.AutoScrollPosition.X); }
            int h = bottom + Math.Max(tabs.GetTabRect(tabs.SelectedIndex).Bottom, tabs.Font.Height + 8) + 8 + (right > flow.Width ? SystemInformation.HorizontalScrollBarHeight : 0);
            if (h != Height) Height = h;
        }
    }

    /// <summary>The ribbon form's status bar: a StatusStrip of its links.</summary>
    public class RibbonStatusBar : Control
    {
        readonly StatusStrip strip = new StatusStrip { Dock = DockStyle.Fill, SizingGrip = false };
        public RibbonStatusBar()
        {
            Dock = DockStyle.Bottom;
            Height = 24;
            ItemLinks = new BarItemLinkCollection(() => RebuildStrip());
            Controls.Add(strip);
        }
        public BarItemLinkCollection ItemLinks { get; }
        public RibbonControl Ribbon { get; set; }
        void RebuildStrip()
        {
            strip.Items.Clear();
            ItemLinks.FillStrip(strip.Items, false);
        }
        public override void Refresh() { foreach (BarItemLink l in ItemLinks) l.Item.Refresh(); base.Refresh(); }
    }

    public class ApplicationMenu : PopupMenu
    {
        public ApplicationMenu() { }
        public ApplicationMenu(IContainer container) : base(container) { }
        public bool ShowRightPane { get; set; }
        public int RightPaneWidth { get; set; }
        public Control RightPaneControlContainer { get; set; }
        public Control BottomPaneControlContainer { get; set; }
    }

    public class BackstageViewControl : Control { public RibbonControl Ribbon { get; set; } }

    /// <summary>A form with a ribbon and a status bar (plain WinForms form).</summary>
    public class RibbonForm : DevExpress.XtraEditors.XtraForm
    {
        public RibbonControl Ribbon { get; set; }
        public RibbonStatusBar StatusBar { get; set; }
        public bool AllowDisplayRibbon { get; set; } = true;
        public bool AllowRibbonFormGlass { get; set; }
        public DefaultBoolean AllowMdiBar { get; set; }
    }
}

namespace DevExpress.XtraBars.Ribbon.Gallery
{
    public class GalleryItem { public string Caption { get; set; } public Image Image { get; set; } public object Tag { get; set; } }
    public class GalleryItemGroup { public string Caption { get; set; } public List<GalleryItem> Items { get; } = new List<GalleryItem>(); }
}
