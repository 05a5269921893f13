// Stand-in for DevExpress WinForms: DevExpress.XtraLayout (LayoutControl, groups, items, empty space, separators,
// labels) and DevExpress.XtraLayout.Utils. Own code on System.Windows.Forms: the LayoutControl places each item's
// control (and a Label for its caption) at the item's designed position, stretched to the control's current size.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraLayout.Utils;

namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutVisibility { Always, Never, OnlyInCustomization, OnlyInRuntime }
    public enum LayoutMode { Regular, Flow, Table }

    /// <summary>Item padding; note the order of the constructor: left, right, top, bottom.</summary>
    public struct Padding
    {
        public Padding(int all) { Left = Right = Top = Bottom = all; }
        public Padding(int left, int right, int top, int bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
        public int All { get => Left; set { Left = Right = Top = Bottom = value; } }
        public int Width => Left + Right;
        public int Height => Top + Bottom;
        public static readonly Padding Empty = new Padding(0);
    }
}

namespace DevExpress.XtraLayout
{
    public enum SizeConstraintsType { Default, SupportHorzAlignment, Custom }
    public enum TextAlignModeItem { UseParentOptions, AutoSize, CustomSize }
    public enum TextAlignModeGroup { AlignLocal, AlignWithChildren, AutoSize, CustomSize }
    public enum TextAlignMode { AlignInLayoutControl, AlignInGroups, AlignInGroupsRecursive, AutoSize, CustomSize }

    public class LayoutItemImageOptions { public Image Image { get; set; } }

    /// <summary>An element of a layout: position and size in the designed layout, caption, visibility.</summary>
    public abstract class BaseLayoutItem : Component, ISupportInitialize
    {
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public string CustomizationFormText { get; set; } = "";
        public Point Location { get; set; }
        public Size Size { get; set; }
        public int X => Location.X;
        public int Y => Location.Y;
        public int Width { get => Size.Width; set => Size = new Size(value, Size.Height); }
        public int Height { get => Size.Height; set => Size = new Size(Size.Width, value); }
        public bool TextVisible { get; set; } = true;
        public Size TextSize { get; set; }
        public int TextToControlDistance { get; set; } = 5;
        public Locations TextLocation { get; set; }
        public LayoutVisibility Visibility { get => visibility; set { visibility = value; Owner?.PerformLayout(); } }
        LayoutVisibility visibility;
        public Utils.Padding Padding { get; set; } = new Utils.Padding(2);
        public Utils.Padding Spacing { get; set; }
        public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
        public bool AllowHotTrack { get; set; }
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
        public LayoutItemImageOptions ImageOptions { get; } = new LayoutItemImageOptions();
        public Size MinSize { get; set; }
        public Size MaxSize { get; set; }
        /// <summary>
        /// MinSize, MaxSize and SizeConstraintsType are only stored. DevExpress uses them to limit
        /// the item's size, while this stub takes each item's size from its designed Size alone.
        /// </summary>
        public SizeConstraintsType SizeConstraintsType { get; set; }
        public TextAlignModeItem TextAlignMode { get; set; }
        public LayoutControlGroup Parent { get; internal set; }
        public bool IsHidden => Visibility == LayoutVisibility.Never || Visibility == LayoutVisibility.OnlyInCustomization;
        internal LayoutControl Owner => Parent?.Owner ?? ownerOfRoot;
        internal LayoutControl ownerOfRoot;
        public void HideToCustomization() { Visibility = LayoutVisibility.Never; }
        public void RestoreFromCustomization() { Visibility = LayoutVisibility.Always; }
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>Puts the item's controls where map puts its designed rectangle (design: in the root group's coordinates).</summary>
        internal abstract void Arrange(Rectangle design, Func<Rectangle, Rectangle> map, bool visible);
        /// <summary>Adds the vertical spans of items that take extra height (tall controls, tall empty space).</summary>
        internal virtual void CollectStretch(Rectangle design, List<KeyValuePair<int, int>> spans)
        {
            if (!IsHidden && design.Height > 40) spans.Add(new KeyValuePair<int, int>(design.Top, design.Bottom));
        }
        /// <summary>Adds the items that need more height than designed (a group control whose items lie below its designed bottom).</summary>
        internal virtual void CollectGrowth(Rectangle design, List<Tuple<int, int, int>> grows) { }
    }

    /// <summary>An item that holds one control, with its caption label before or above it.</summary>
    public class LayoutControlItem : BaseLayoutItem
    {
        Control control;
        Label caption;
        bool contentVisible = true;
        public LayoutControlItem() { }
        public LayoutControlItem(LayoutControl layout, Control control) { Control = control; layout?.Root.Add(this); }
        public Control Control { get => control; set { control = value; Owner?.PerformLayout(); } }
        public bool ContentVisible { get => contentVisible; set { contentVisible = value; Owner?.PerformLayout(); } }
        public DevExpress.Utils.HorzAlignment ControlAlignment { get; set; }
        public bool FillControlToClientArea { get; set; } = true;

        internal override void CollectStretch(Rectangle design, List<KeyValuePair<int, int>> spans) { if (control != null) base.CollectStretch(design, spans); }
        internal override void CollectGrowth(Rectangle design, List<Tuple<int, int, int>> grows)
        {
            if (IsHidden || !(control is XtraEditors.GroupControl)) return;
            int need = 0;
            foreach (Control c in control.Controls) if (c.Dock == DockStyle.None) need = Math.Max(need, c.Bottom + 4);
            if (need + Padding.Height > design.Height) grows.Add(Tuple.Create(design.Top, design.Bottom, need + Padding.Height - design.Height));
        }
        internal override void Arrange(Rectangle design, Func<Rectangle, Rectangle> map, bool visible)
        {
            var owner = Owner;
            if (owner == null) return;
            var r = map(design);
            bool show = visible && !IsHidden;
            r = new Rectangle(r.X + Padding.Left, r.Y + Padding.Top, Math.Max(0, r.Width - Padding.Width), Math.Max(0, r.Height - Padding.Height));
            Rectangle controlRect = r;
            bool showText = show && TextVisible && !string.IsNullOrEmpty(Text);
            if (showText)
            {
                if (caption == null) { caption = new Label { AutoSize = false, TextAlign = ContentAlignment.MiddleLeft }; owner.Controls.Add(caption); }
                caption.Text = Text;
                AppearanceItemCaption.ApplyTo(caption);
                Size ts = TextSize.Width > 0 && TextAlignMode == TextAlignModeItem.CustomSize ? TextSize : TextRenderer.MeasureText(Text, caption.Font);
                if (TextSize.Width > ts.Width) ts = new Size(TextSize.Width, ts.Height);
                if (TextLocation == Locations.Top)
                {
                    caption.Bounds = new Rectangle(r.X, r.Y, r.Width, ts.Height + 2);
                    controlRect = new Rectangle(r.X, r.Y + ts.Height + 2, r.Width, Math.Max(0, r.Height - ts.Height - 2));
                }
                else
                {
                    int w = Math.Min(r.Width, ts.Width + 2);
                    caption.Bounds = new Rectangle(r.X, r.Y, w, Math.Min(r.Height, Math.Max(20, ts.Height + 4)));
                    controlRect = new Rectangle(r.X + w + TextToControlDistance, r.Y, Math.Max(0, r.Width - w - TextToControlDistance), r.Height);
                }
                caption.Visible = true;
            }
            else if (caption != null) caption.Visible = false;
            if (control != null)
            {
                if (control.Parent != owner) owner.Controls.Add(control);
                control.Dock = DockStyle.None;
                control.Bounds = controlRect;
                control.Visible = show && contentVisible;
            }
        }
    }

    public class EmptySpaceItem : BaseLayoutItem
    {
        public EmptySpaceItem() { TextVisible = false; }
        internal override void Arrange(Rectangle design, Func<Rectangle, Rectangle> map, bool visible) { }
    }

    public class SimpleSeparator : BaseLayoutItem
    {
        Label line;
        internal override void CollectStretch(Rectangle design, List<KeyValuePair<int, int>> spans) { }
        internal override void Arrange(Rectangle design, Func<Rectangle, Rectangle> map, bool visible)
        {
            var owner = Owner; if (owner == null) return;
            var r = map(design);
            if (line == null) { line = new Label { BorderStyle = BorderStyle.Fixed3D, AutoSize = false }; owner.Controls.Add(line); }
            bool horizontal = r.Width >= r.Height;
            line.Bounds = horizontal ? new Rectangle(r.X, r.Y + r.Height / 2, r.Width, 2) : new Rectangle(r.X + r.Width / 2, r.Y, 2, r.Height);
            line.Visible = visible && !IsHidden;
        }
    }

    public class SimpleLabelItem : BaseLayoutItem
    {
        Label label;
        internal override void CollectStretch(Rectangle design, List<KeyValuePair<int, int>> spans) { }
        internal override void Arrange(Rectangle design, Func<Rectangle, Rectangle> map, bool visible)
        {
            var owner = Owner; if (owner == null) return;
            var r = map(design);
            if (label == null) { label = new Label { AutoSize = false, TextAlign = ContentAlignment.MiddleLeft }; owner.Controls.Add(label); }
            label.Text = Text;
            AppearanceItemCaption.ApplyTo(label);
            label.Bounds = new Rectangle(r.X + Padding.Left, r.Y + Padding.Top, Math.Max(0, r.Width - Padding.Width), Math.Max(0, r.Height - Padding.Height));
            label.Visible = visible && !IsHidden;
        }
    }

    public class LayoutGroupItemCollection : CollectionBase
    {
        internal LayoutControlGroup Group;
        public BaseLayoutItem this[int index] => (BaseLayoutItem)List[index];
        public int Add(BaseLayoutItem item) => List.Add(item);
        public void AddRange(BaseLayoutItem[] items) { foreach (var i in items) List.Add(i); }
        public bool Contains(BaseLayoutItem item) => List.Contains(item);
        public void Remove(BaseLayoutItem item) => List.Remove(item);
        public int ItemCount => Count;
        protected override void OnInsertComplete(int index, object value) { ((BaseLayoutItem)value).Parent = Group; Group?.Owner?.PerformLayout(); }
        protected override void OnRemoveComplete(int index, object value) { Group?.Owner?.PerformLayout(); }
    }

    /// <summary>A group of items; with borders it shows its caption above them.</summary>
    public class LayoutControlGroup : BaseLayoutItem
    {
        Label caption;
        public LayoutControlGroup() { Items = new LayoutGroupItemCollection { Group = this }; }
        public LayoutGroupItemCollection Items { get; }
        public bool GroupBordersVisible { get; set; } = true;
        public bool EnableIndentsWithoutBorders { get; set; }
        public AppearanceObject AppearanceGroup { get; } = new AppearanceObject();
        /// <summary>
        /// LayoutMode, ExpandButtonVisible and Expanded are only stored. Unlike DevExpress, a Flow
        /// or Table group is still placed by each item's designed Location, and a collapsed group
        /// still shows its items.
        /// </summary>
        public LayoutMode LayoutMode { get; set; }
        public TextAlignModeGroup TextAlignModeGroup { get; set; }
        public bool ExpandButtonVisible { get; set; }
        public bool Expanded { get; set; } = true;
        public DefaultBoolean AllowDrawBackground { get; set; }
        public LayoutControlItem AddItem(string text, Control control) { var i = new LayoutControlItem { Text = text, Control = control }; Add(i); return i; }
        public LayoutControlItem AddItem() { var i = new LayoutControlItem(); Add(i); return i; }
        public BaseLayoutItem AddItem(BaseLayoutItem item) { Add(item); return item; }
        public LayoutControlGroup AddGroup() { var g = new LayoutControlGroup(); Add(g); return g; }
        public LayoutControlGroup AddGroup(string text) { var g = new LayoutControlGroup { Text = text }; Add(g); return g; }
        public void Add(BaseLayoutItem item) => Items.Add(item);
        public void Remove(BaseLayoutItem item) => Items.Remove(item);
        public void Clear() => Items.Clear();
        public new LayoutControl Owner => Parent?.Owner ?? ownerOfRoot;

        /// <summary>Where the group's items start inside it (room for the border and caption).</summary>
        Point ClientOffset => GroupBordersVisible && Parent != null ? new Point(4, TextVisible ? 22 : 4) : Point.Empty;
        internal override void CollectStretch(Rectangle design, List<KeyValuePair<int, int>> spans)
        {
            if (IsHidden) return;
            var o = ClientOffset;
            foreach (BaseLayoutItem item in Items)
                item.CollectStretch(new Rectangle(design.X + o.X + item.Location.X, design.Y + o.Y + item.Location.Y, item.Size.Width, item.Size.Height), spans);
        }
        internal override void CollectGrowth(Rectangle design, List<Tuple<int, int, int>> grows)
        {
            if (IsHidden) return;
            var o = ClientOffset;
            foreach (BaseLayoutItem item in Items)
                item.CollectGrowth(new Rectangle(design.X + o.X + item.Location.X, design.Y + o.Y + item.Location.Y, item.Size.Width, item.Size.Height), grows);
        }
        internal override void Arrange(Rectangle design, Func<Rectangle, Rectangle> map, bool visible)
        {
            bool show = visible && !IsHidden;
            var r = map(design);
            var o = ClientOffset;
            if (GroupBordersVisible && Parent != null)
            {
                var owner = Owner;
                if (TextVisible && owner != null)
                {
                    if (caption == null) { caption = new Label { AutoSize = false, BorderStyle = BorderStyle.None }; owner.Controls.Add(caption); }
                    caption.Text = Text;
                    caption.Font = new Font(owner.Font, FontStyle.Bold);
                    AppearanceItemCaption.ApplyTo(caption);
                    caption.Bounds = new Rectangle(r.X + 2, r.Y, r.Width - 4, 20);
                    caption.Visible = show;
                }
            }
            foreach (BaseLayoutItem item in Items)
                item.Arrange(new Rectangle(design.X + o.X + item.Location.X, design.Y + o.Y + item.Location.Y, item.Size.Width, item.Size.Height), map, show);
        }
    }

    /// <summary>
    /// Unlike DevExpress, which shows one page at a time under tab headers, this stub draws no
    /// headers and arranges every page in TabPages at once, each at its designed place;
    /// SelectedTabPage is only stored.
    /// </summary>
    public class TabbedControlGroup : LayoutControlGroup
    {
        public LayoutControlGroup SelectedTabPage { get; set; }
        public LayoutGroupItemCollection TabPages => Items;
    }

    public class OptionsView
    {
        public bool UseDefaultDragAndDropRendering { get; set; }
        public bool AlwaysScrollActiveControlIntoView { get; set; }
        public bool DrawItemBorders { get; set; }
        public bool HighlightFocusedItem { get; set; }
    }
    public class OptionsCustomizationForm
    {
        public Rectangle? DesignTimeCustomizationFormPositionAndSize { get; set; }
        public bool ShowPropertyGrid { get; set; }
    }
    public class OptionsFocus { public bool EnableAutoTabOrder { get; set; } = true; }
    public class OptionsItemText { public int TextToControlDistance { get; set; } = 5; public TextAlignMode TextAlignMode { get; set; } }

    /// <summary>Hosts controls placed by its Root group's items; stretches the designed layout to its own size.</summary>
    public class LayoutControl : ContainerControl, DevExpress.XtraEditors.IStyleController, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { BeginUpdate(); }
        void ISupportInitialize.EndInit() { EndUpdate(); }
        LayoutControlGroup root;
        int suspended;
        bool arranging;
        public LayoutControl()
        {
            AutoScroll = true;
            Root = new LayoutControlGroup { Name = "Root", GroupBordersVisible = false, TextVisible = false };
        }
        public LayoutControlGroup Root
        {
            get => root;
            set { root = value; if (root != null) { root.ownerOfRoot = this; root.Parent = null; } PerformLayout(); }
        }
        public OptionsView OptionsView { get; } = new OptionsView();
        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();
        public OptionsFocus OptionsFocus { get; } = new OptionsFocus();
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public LayoutGroupItemCollection HiddenItems { get; } = new LayoutGroupItemCollection();
        public bool AllowCustomizationMenu { get; set; }
        public BaseLayoutItem GetItemByControl(Control control) => FindItem(root, control);
        static BaseLayoutItem FindItem(LayoutControlGroup g, Control c)
        {
            if (g == null) return null;
            foreach (BaseLayoutItem i in g.Items)
            {
                if (i is LayoutControlItem li && li.Control == c) return li;
                if (i is LayoutControlGroup sub) { var r = FindItem(sub, c); if (r != null) return r; }
            }
            return null;
        }
        public LayoutControlGroup AddGroup(string text) => root.AddGroup(text);
        public LayoutControlItem AddItem(string text, Control control) => root.AddItem(text, control);
        public void BeginUpdate() { suspended++; }
        public void EndUpdate() { if (suspended > 0) suspended--; PerformLayout(); }
        public void BestFit() => PerformLayout();
        /// <summary>
        /// Does nothing, unlike DevExpress, which opens (or, in the method below, closes) the
        /// customization form.
        /// </summary>
        public void ShowCustomizationForm() { }
        public void HideCustomizationForm() { }
        /// <summary>
        /// Writes no file, and RestoreLayoutFromXml reads none, unlike DevExpress, which saves and
        /// restores the item layout as XML.
        /// </summary>
        public void SaveLayoutToXml(string file) { }
        public void RestoreLayoutFromXml(string file) { }

        /// <summary>
        /// DevExpress sizes items with its own layout engine. This stub instead maps the root's
        /// designed rectangles onto the client area: it scales x by sx and pushes y down by the
        /// growth of group controls plus a share of the spare height spread over tall items.
        /// </summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (suspended > 0 || arranging || root == null) return;
            arranging = true;
            try
            {
                // Widths stretch with the control; extra height goes to the tall items (grids, memos, empty space).
                var design = new Rectangle(Point.Empty, root.Size);
                var client = ClientSize;
                // Width is only ever stretched. A 400-wide design gives sx 1.5 in a 600-wide
                // client but stays at 1 in a 300-wide one, so there items keep their designed
                // width and can reach past the client edge.
                float sx = design.Width > 0 && client.Width > design.Width ? (float)client.Width / design.Width : 1f;
                var grows = new List<Tuple<int, int, int>>();
                root.CollectGrowth(design, grows);
                int extra = Math.Max(0, client.Height - design.Height - grows.Sum(g => g.Item3));
                var spans = new List<KeyValuePair<int, int>>();
                root.CollectStretch(design, spans);
                spans.Sort((a, b) => a.Key.CompareTo(b.Key));
                var merged = new List<KeyValuePair<int, int>>();
                foreach (var sp in spans)
                {
                    // Overlapping spans are joined so shared height is not counted twice. For
                    // example, 50–150 and 100–200 become one span 50–200, adding 150 to total.
                    if (merged.Count > 0 && sp.Key <= merged[merged.Count - 1].Value)
                        merged[merged.Count - 1] = new KeyValuePair<int, int>(merged[merged.Count - 1].Key, Math.Max(merged[merged.Count - 1].Value, sp.Value));
                    else merged.Add(sp);
                }
                int total = 0; foreach (var m in merged) total += m.Value - m.Key;
                Func<int, int> mapY = y =>
                {
                    int grown = 0;
                    // Each growth is spread evenly over its span. A group control needing 30 more
                    // over 100–160 moves y 130 down by 15, and any y at or past 160 by 30.
                    foreach (var g in grows) grown += (int)((long)g.Item3 * Math.Max(0, Math.Min(y, g.Item2) - g.Item1) / Math.Max(1, g.Item2 - g.Item1));
                    if (total == 0 || extra == 0) return y + grown;
                    int covered = 0;
                    foreach (var m in merged) covered += Math.Max(0, Math.Min(y, m.Value) - m.Key);
                    // Spare height is shared by how much span lies above y. With extra 100 and one
                    // span 100–200 (total 100), y 150 maps to 200 and y 250 maps to 350.
                    return y + grown + (int)((long)extra * covered / total);
                };
                Func<Rectangle, Rectangle> map = d =>
                {
                    int x1 = (int)(d.Left * sx), x2 = (int)(d.Right * sx), y1 = mapY(d.Top), y2 = mapY(d.Bottom);
                    return new Rectangle(x1 + AutoScrollPosition.X, y1 + AutoScrollPosition.Y, x2 - x1, y2 - y1);
                };
                root.Arrange(design, map, true);
                foreach (BaseLayoutItem hidden in HiddenItems) if (hidden is LayoutControlItem hi && hi.Control != null) hi.Control.Visible = false;
            }
            finally { arranging = false; }
        }
    }
}
