// Stand-in for DevExpress WinForms: DevExpress.Utils (appearance, formats, images, tool tips, shortcuts).
// Own code on System.Windows.Forms / System.Drawing; only the members the project uses.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>
    /// Minimal appearance, display-format, image-collection, tool-tip and shortcut types built on
    /// WinForms and System.Drawing. AppearanceObject sets a control's font and colors. FormatInfo
    /// turns a value into text through string.Format. ImageCollectionStreamer carries a
    /// collection's bitmaps through serialization as a count plus numbered entries, and
    /// ImageCollection reloads its images when that stream is assigned.
    /// </summary>
    public enum DefaultBoolean { True = 0, False = 1, Default = 2 }
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum VertAlignment { Default, Top, Center, Bottom }
    public enum WordWrap { Default, Wrap, NoWrap }
    public enum Trimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum FormatType { None, Numeric, DateTime, Custom }
    public enum Locations { Default, Left, Top, Right, Bottom }
    public enum ToolTipAnchor { Default, Object, Cursor }
    public enum ToolTipLocation { Default, BottomLeft, BottomRight, TopLeft, TopRight }

    /// <summary>A display format: FormatString applied to a value through string.Format.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public IFormatProvider Format { get; set; }

        public string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (FormatType == FormatType.None || string.IsNullOrEmpty(FormatString)) return Convert.ToString(value);
            string f = FormatString.Contains("{") ? FormatString : "{0:" + FormatString + "}";
            try { return string.Format(Format, f, value); } catch (FormatException) { return Convert.ToString(value); }
        }
        public void Assign(FormatInfo other) { FormatType = other.FormatType; FormatString = other.FormatString; Format = other.Format; }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseBackColor { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseImage { get; set; }
    }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public VertAlignment VAlignment { get; set; }
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }
    }

    /// <summary>Colors and font of an element; a setter marks its Use* option, as the designers expect.</summary>
    public class AppearanceObject
    {
        Font font; Color fore = Color.Empty, back = Color.Empty;
        public event EventHandler Changed;
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
        public Font Font { get => font; set { font = value; Options.UseFont = value != null; OnChanged(); } }
        public Color ForeColor { get => fore; set { fore = value; Options.UseForeColor = !value.IsEmpty; OnChanged(); } }
        public Color BackColor { get => back; set { back = value; Options.UseBackColor = !value.IsEmpty; OnChanged(); } }
        public Color BackColor2 { get; set; }
        public Color BorderColor { get; set; }
        public Image Image { get; set; }
        public FontStyle FontStyleDelta { get; set; }
        public System.Drawing.Drawing2D.LinearGradientMode GradientMode { get; set; }
        public float FontSizeDelta { get; set; }
        public void Reset() { font = null; fore = back = Color.Empty; Options.UseFont = Options.UseForeColor = Options.UseBackColor = false; OnChanged(); }
        protected void OnChanged() => Changed?.Invoke(this, EventArgs.Empty);

        /// <summary>Puts the appearance on a WinForms control.</summary>
        public void ApplyTo(System.Windows.Forms.Control c)
        {
            if (c == null) return;
            if (Options.UseFont && font != null) c.Font = font;
            else if (FontStyleDelta != FontStyle.Regular) c.Font = new Font(c.Font, c.Font.Style | FontStyleDelta);
            if (Options.UseForeColor && !fore.IsEmpty) c.ForeColor = fore;
            if (Options.UseBackColor && !back.IsEmpty) c.BackColor = back;
        }
        public Font GetFont(Font fallback) => Options.UseFont && font != null ? font : fallback;
    }

    public class SerializableAppearanceObject : AppearanceObject { }

    public class AppearanceDefault : AppearanceObject { }

    /// <summary>The packed images of an ImageCollection in a .resx: serialized as "Count" and "Image0".."ImageN" (bitmaps).</summary>
    [Serializable]
    public class ImageCollectionStreamer : System.Runtime.Serialization.ISerializable
    {
        public ImageCollectionStreamer(ImageCollection owner) { if (owner != null) Images.AddRange(owner.Images); }
        protected ImageCollectionStreamer(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            int count = 0;
            foreach (var e in info) if (e.Name == "Count") count = Convert.ToInt32(e.Value);
            for (int i = 0; i < count; i++) Images.Add((Image)info.GetValue("Image" + i, typeof(Bitmap)));
        }
        public List<Image> Images { get; } = new List<Image>();
        public void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            info.AddValue("Count", Images.Count);
            for (int i = 0; i < Images.Count; i++) info.AddValue("Image" + i, new Bitmap(Images[i]));
        }
    }

    public class ImageCollection : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public ImageCollection() { }
        public ImageCollection(IContainer container) { container?.Add(this); }
        public ImageCollectionImages Images { get; } = new ImageCollectionImages();
        public Size ImageSize { get; set; } = new Size(16, 16);
        ImageCollectionStreamer stream;
        /// <summary>Setting the stream (from the .resx) loads its images.</summary>
        public ImageCollectionStreamer ImageStream { get => stream ?? new ImageCollectionStreamer(this); set { stream = value; if (value != null) { Images.Clear(); Images.AddRange(value.Images); } } }
        public Color TransparentColor { get; set; }
        public Image this[int index] => index >= 0 && index < Images.Count ? Images[index] : null;
        public void AddImage(Image image) => Images.Add(image);
        public void InsertImage(Image image, string name, Type resourceType, int index) => Images.Insert(Math.Max(0, Math.Min(index, Images.Count)), image);
        /// <summary>
        /// The name is dropped here, so the image gets no key name; the library's overload also
        /// records the name as the image's key.
        /// </summary>
        public void AddImage(Image image, string name) => Images.Add(image);
    }

    /// <summary>The images of an ImageCollection, with their key names.</summary>
    public class ImageCollectionImages : List<Image>
    {
        readonly Dictionary<int, string> keys = new Dictionary<int, string>();
        public void SetKeyName(int index, string name) { keys[index] = name; }
        public Image this[string name] { get { foreach (var k in keys) if (k.Value == name && k.Key < Count) return this[k.Key]; return null; } }
        public new Image this[int index] { get => index >= 0 && index < Count ? base[index] : null; set => base[index] = value; }
        public string[] Keys { get { var r = new string[Count]; foreach (var k in keys) if (k.Key < Count) r[k.Key] = k.Value; return r; } }
    }

    public class ToolTipItemCollection : List<BaseToolTipItem> { }

    public abstract class BaseToolTipItem { }

    public class ToolTipItem : BaseToolTipItem
    {
        public string Text { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public Image Image { get; set; }
        public int LeftIndent { get; set; }
        public bool AllowHtmlText { get; set; }
    }
    public class ToolTipTitleItem : ToolTipItem { }
    public class ToolTipSeparatorItem : BaseToolTipItem { }

    public class SuperToolTip
    {
        public ToolTipItemCollection Items { get; } = new ToolTipItemCollection();
        public bool FixedTooltipWidth { get; set; }
        public int MaxWidth { get; set; }
        /// <summary>The plain text of the tool tip (titles and texts, one per line).</summary>
        public override string ToString()
        {
            var parts = new List<string>();
            foreach (var i in Items) if (i is ToolTipItem t && !string.IsNullOrEmpty(t.Text)) parts.Add(t.Text);
            return string.Join(Environment.NewLine, parts);
        }
    }

    public class KeyShortcut
    {
        public static readonly KeyShortcut Empty = new KeyShortcut(Keys.None);
        public KeyShortcut(Keys key) { Key = key; }
        public Keys Key { get; }
        public override string ToString() => Key == Keys.None ? "" : Key.ToString();
    }

    /// <summary>
    /// This class has no behavior beyond being added to a container, so no tool tip is ever shown;
    /// the library's controller displays and manages tool tips for the controls that use it.
    /// </summary>
    public class ToolTipController : Component
    {
        public ToolTipController() { }
        public ToolTipController(IContainer container) { container?.Add(this); }
    }
}

namespace DevExpress.Utils.Menu
{
    /// <summary>What can be an editor's MenuManager (a ribbon or a bar manager).</summary>
    public interface IDXMenuManager { }
}
