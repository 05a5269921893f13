// Stand-in for DevExpress WinForms: DevExpress.XtraEditors.Repository (the RepositoryItem* settings objects that
// editors and grid columns share), DevExpress.XtraEditors.Controls (editor buttons, lookup columns, items, enums)
// and DevExpress.XtraEditors.Mask. Own code on System.Windows.Forms; only the members the project uses.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }
    public enum AutoCompleteType { Default, None, Strong, Optimistic }

    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
        public bool BeepOnError { get; set; }
        public bool SaveLiteral { get; set; } = true;
        public bool IgnoreMaskBlank { get; set; } = true;
        public char PlaceHolder { get; set; } = '_';
        public bool ShowPlaceHolders { get; set; } = true;
        public AutoCompleteType AutoComplete { get; set; }
        public System.Globalization.CultureInfo Culture { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph, Ellipsis, Combo, DropDown, Delete, OK, Close, Right, Left, Up, Down, Plus, Minus, Undo, Redo, Search, Clear, Separator, SpinUp, SpinDown, SpinLeft, SpinRight, Auto }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum CheckStyles { Standard, Radio, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16, Style17, Style18, UserDefined, Style3D }
    public enum CheckBoxStyle { Default, Custom, SvgCheckBox1, SvgToggle1, SvgStar1, SvgRadio1 }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum BestFitMode { None, BestFit, BestFitResizePopup }
    public enum SearchMode { AutoComplete, AutoFilter, OnlyInPopup, AutoSearch }
    public enum ProgressViewStyle { Broken, Solid }
    public enum PopupFilterMode { Default, StartsWith, Contains }
    public enum ShowDropDown { SingleClick, DoubleClick, Never }

    public class EditorButtonImageOptions
    {
        public Image Image { get; set; }
        public DevExpress.XtraEditors.ImageLocation Location { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object Images { get; set; }
    }

    /// <summary>A button of a ButtonEdit / combo / lookup; Kind and Caption tell the handlers which was pressed.</summary>
    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            EditorButtonImageOptions imageOptions, KeyShortcut shortcut, SerializableAppearanceObject appearance,
            SerializableAppearanceObject appearanceHovered, SerializableAppearanceObject appearancePressed,
            SerializableAppearanceObject appearanceDisabled, string toolTip, object tag, SuperToolTip superTip, ToolTipAnchor anchor)
            : this(kind)
        {
            Caption = caption; Width = width; Enabled = enabled; Visible = visible; IsLeft = isLeft;
            if (imageOptions != null) ImageOptions = imageOptions;
            Shortcut = shortcut; ToolTip = toolTip; Tag = tag; SuperTip = superTip;
        }
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            DevExpress.XtraEditors.ImageLocation imageLocation, Image image, KeyShortcut shortcut, AppearanceObject appearance,
            string toolTip, object tag, SuperToolTip superTip, bool enableImageTransparency)
            : this(kind)
        {
            Caption = caption; Width = width; Enabled = enabled; Visible = visible; IsLeft = isLeft;
            ImageOptions.Location = imageLocation; ImageOptions.Image = image;
            Shortcut = shortcut; ToolTip = toolTip; Tag = tag; SuperTip = superTip;
        }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; } = "";
        public int Width { get; set; } = -1;
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        public bool IsLeft { get; set; }
        public bool IsDefaultButton { get; set; }
        public EditorButtonImageOptions ImageOptions { get; private set; } = new EditorButtonImageOptions();
        public Image Image { get => ImageOptions.Image; set => ImageOptions.Image = value; }
        public KeyShortcut Shortcut { get; set; }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public int Index { get; internal set; } = -1;
        internal EditorButtonCollection Collection;

        /// <summary>The text the plain WinForms button shows for this kind.</summary>
        public string DisplayText
        {
            get
            {
                if (!string.IsNullOrEmpty(Caption)) return Caption;
                switch (Kind)
                {
                    case ButtonPredefines.Combo: case ButtonPredefines.DropDown: return "v";
                    case ButtonPredefines.Delete: case ButtonPredefines.Close: case ButtonPredefines.Clear: return "X";
                    case ButtonPredefines.OK: return "OK";
                    case ButtonPredefines.Plus: return "+";
                    case ButtonPredefines.Minus: return "-";
                    case ButtonPredefines.Search: return "?";
                    case ButtonPredefines.Glyph: return Image != null ? "" : "...";
                    default: return "...";
                }
            }
        }
    }

    public class EditorButtonCollection : CollectionBase
    {
        public event EventHandler CollectionChanged;
        EditorButton implicitDefault;
        /// <summary>Puts the editor's default button; the first buttons added from outside (the designer's) replace it.</summary>
        internal void SetDefault(EditorButton b) { List.Clear(); List.Add(b); implicitDefault = b; }
        void DropDefault() { if (implicitDefault != null && List.Count == 1 && List[0] == implicitDefault) List.Clear(); implicitDefault = null; }
        public EditorButton this[int index] => (EditorButton)List[index];
        public int Add(EditorButton button) { DropDefault(); int i = List.Add(button); return i; }
        public void AddRange(EditorButton[] buttons) { DropDefault(); foreach (var b in buttons) List.Add(b); }
        public int IndexOf(EditorButton button) => List.IndexOf(button);
        public void Remove(EditorButton button) => List.Remove(button);
        public void Insert(int index, EditorButton button) => List.Insert(index, button);
        protected override void OnInsertComplete(int index, object value) { Renumber(); }
        protected override void OnRemoveComplete(int index, object value) { Renumber(); }
        protected override void OnClearComplete() { Renumber(); }
        void Renumber()
        {
            for (int i = 0; i < List.Count; i++) { var b = (EditorButton)List[i]; b.Index = i; b.Collection = this; }
            CollectionChanged?.Invoke(this, EventArgs.Empty);
        }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class ChangingEventArgs : CancelEventArgs
    {
        public ChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; set; }
    }
    public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);

    public class ConvertEditValueEventArgs : EventArgs
    {
        public ConvertEditValueEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void ConvertEditValueEventHandler(object sender, ConvertEditValueEventArgs e);

    public class CustomDisplayTextEventArgs : EventArgs
    {
        public CustomDisplayTextEventArgs(object value, string text) { Value = value; DisplayText = text; }
        public object Value { get; }
        public string DisplayText { get; set; }
    }
    public delegate void CustomDisplayTextEventHandler(object sender, CustomDisplayTextEventArgs e);

    public class ProcessNewValueEventArgs : EventArgs
    {
        public ProcessNewValueEventArgs(object value) { DisplayValue = value; }
        public object DisplayValue { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void ProcessNewValueEventHandler(object sender, ProcessNewValueEventArgs e);

    public class CloseUpEventArgs : EventArgs
    {
        public CloseUpEventArgs(bool accept) { AcceptValue = accept; }
        public bool AcceptValue { get; set; }
        public object Value { get; set; }
    }
    public delegate void CloseUpEventHandler(object sender, CloseUpEventArgs e);

    public class LookUpColumnInfo
    {
        public LookUpColumnInfo() { }
        public LookUpColumnInfo(string fieldName) { FieldName = fieldName; }
        public LookUpColumnInfo(string fieldName, string caption) { FieldName = fieldName; Caption = caption; }
        public LookUpColumnInfo(string fieldName, string caption, int width) { FieldName = fieldName; Caption = caption; Width = width; }
        public LookUpColumnInfo(string fieldName, int width) { FieldName = fieldName; Width = width; }
        public LookUpColumnInfo(string fieldName, int width, string caption) { FieldName = fieldName; Width = width; Caption = caption; }
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        public int Width { get; set; } = 20;
        public bool Visible { get; set; } = true;
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public HorzAlignment Alignment { get; set; }
    }

    public class LookUpColumnInfoCollection : CollectionBase
    {
        public LookUpColumnInfo this[int index] => (LookUpColumnInfo)List[index];
        public LookUpColumnInfo this[string fieldName]
        {
            get { foreach (LookUpColumnInfo c in List) if (string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c; return null; }
        }
        public int Add(LookUpColumnInfo column) => List.Add(column);
        public void AddRange(LookUpColumnInfo[] columns) { foreach (var c in columns) List.Add(c); }
    }

    public class RadioGroupItem
    {
        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public RadioGroupItem(object value, string description, bool enabled) : this(value, description) { Enabled = enabled; }
        public object Value { get; set; }
        public string Description { get; set; } = "";
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
        public override string ToString() => Description;
    }

    public class RadioGroupItemCollection : CollectionBase
    {
        public event EventHandler CollectionChanged;
        public RadioGroupItem this[int index] => (RadioGroupItem)List[index];
        public int Add(RadioGroupItem item) => List.Add(item);
        public void AddRange(RadioGroupItem[] items) { foreach (var i in items) List.Add(i); }
        public int GetItemIndexByValue(object value)
        {
            for (int i = 0; i < List.Count; i++) if (Equals(this[i].Value, value) || (value != null && this[i].Value != null && value.ToString() == this[i].Value.ToString())) return i;
            return -1;
        }
        protected override void OnInsertComplete(int index, object value) => CollectionChanged?.Invoke(this, EventArgs.Empty);
        protected override void OnRemoveComplete(int index, object value) => CollectionChanged?.Invoke(this, EventArgs.Empty);
        protected override void OnClearComplete() => CollectionChanged?.Invoke(this, EventArgs.Empty);
    }

    /// <summary>Items of a ComboBoxEdit / RepositoryItemComboBox.</summary>
    public class ComboBoxItemCollection : CollectionBase
    {
        public event EventHandler CollectionChanged;
        public object this[int index] { get => List[index]; set => List[index] = value; }
        public int Add(object item) => List.Add(item);
        public void AddRange(object[] items) { foreach (var i in items) List.Add(i); }
        public void AddRange(ICollection items) { foreach (var i in items) List.Add(i); }
        public bool Contains(object item) => List.Contains(item);
        public int IndexOf(object item) => List.IndexOf(item);
        public void Insert(int index, object item) => List.Insert(index, item);
        public void Remove(object item) => List.Remove(item);
        /// <summary>
        /// BeginUpdate and EndUpdate are empty in this stub, so each Add, Insert or Remove between
        /// them still raises CollectionChanged at once; DevExpress holds the change notifications
        /// until EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { }
        protected override void OnInsertComplete(int index, object value) => CollectionChanged?.Invoke(this, EventArgs.Empty);
        protected override void OnRemoveComplete(int index, object value) => CollectionChanged?.Invoke(this, EventArgs.Empty);
        protected override void OnClearComplete() => CollectionChanged?.Invoke(this, EventArgs.Empty);
        protected override void OnSetComplete(int index, object oldValue, object newValue) => CollectionChanged?.Invoke(this, EventArgs.Empty);
    }

    public class CheckEditImageOptions
    {
        public Image ImageChecked { get; set; }
        public Image ImageUnchecked { get; set; }
        public Image ImageGrayed { get; set; }
    }
    public class CheckBoxOptions
    {
        public CheckBoxStyle Style { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    using DevExpress.XtraEditors.Controls;
    using DevExpress.XtraEditors.Mask;

    /// <summary>Settings of an editor (the Properties of a control, or a grid column's ColumnEdit).</summary>
    [ToolboxItem(false)]
    public class RepositoryItem : Component, ISupportInitialize
    {
        /// <summary>Raised when a setting that changes what the editor shows is set (data source, items, read-only…).</summary>
        public event EventHandler PropertiesChanged;
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event EventHandler Click;
        public event EventHandler DoubleClick;
        public event KeyEventHandler KeyDown;
        public event KeyPressEventHandler KeyPress;
        public event CancelEventHandler Validating;
        public event CustomDisplayTextEventHandler CustomDisplayText;
        public event EventHandler Leave;
        public event EventHandler Enter;

        string name = "";
        bool readOnly;
        public string Name { get => name; set => name = value ?? ""; }
        public bool AutoHeight { get; set; } = true;
        public bool ReadOnly { get => readOnly; set { readOnly = value; OnPropertiesChanged(); } }
        public bool Enabled { get; set; } = true;
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceReadOnly { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public BorderStyles BorderStyle { get; set; }
        public object Tag { get; set; }
        public bool AllowFocused { get; set; } = true;
        public string AccessibleName { get; set; }
        public string AccessibleDescription { get; set; }
        public string NullText { get => nullText; set { nullText = value ?? ""; OnPropertiesChanged(); } }
        string nullText = "";
        public DefaultBoolean AllowHtmlDraw { get; set; } = DefaultBoolean.Default;
        public DevExpress.XtraEditors.BaseEdit OwnerEdit { get; internal set; }
        public virtual string EditorTypeName => GetType().Name.Replace("RepositoryItem", "");

        protected internal void OnPropertiesChanged() => PropertiesChanged?.Invoke(this, EventArgs.Empty);
        protected internal void RaiseEditValueChanged(object sender, EventArgs e) => EditValueChanged?.Invoke(sender, e);
        protected internal void RaiseEditValueChanging(object sender, ChangingEventArgs e) => EditValueChanging?.Invoke(sender, e);
        protected internal void RaiseClick(object sender, EventArgs e) => Click?.Invoke(sender, e);
        protected internal void RaiseDoubleClick(object sender, EventArgs e) => DoubleClick?.Invoke(sender, e);
        protected internal void RaiseKeyDown(object sender, KeyEventArgs e) => KeyDown?.Invoke(sender, e);
        protected internal void RaiseKeyPress(object sender, KeyPressEventArgs e) => KeyPress?.Invoke(sender, e);
        protected internal void RaiseValidating(object sender, CancelEventArgs e) => Validating?.Invoke(sender, e);
        protected internal void RaiseEnter(object sender, EventArgs e) => Enter?.Invoke(sender, e);
        protected internal void RaiseLeave(object sender, EventArgs e) => Leave?.Invoke(sender, e);

        /// <summary>The text shown for a value (DisplayFormat, NullText, CustomDisplayText).</summary>
        public virtual string GetDisplayText(object value)
        {
            string text = value == null || value is DBNull ? NullText : DisplayFormat.GetDisplayText(value);
            if (CustomDisplayText != null) { var e = new CustomDisplayTextEventArgs(value, text); CustomDisplayText(this, e); text = e.DisplayText; }
            return text;
        }
        public virtual string GetDisplayText(FormatInfo format, object value) => GetDisplayText(value);

        /// <summary>Makes a stand-alone editor with these settings (used by in-place editing of grids).</summary>
        public virtual DevExpress.XtraEditors.BaseEdit CreateEditor()
        {
            var e = new DevExpress.XtraEditors.TextEdit();
            e.AssignProperties(this);
            return e;
        }
        /// <summary>Copies the settings of another item of the same kind.</summary>
        public virtual void Assign(RepositoryItem item)
        {
            if (item == null) return;
            // Only AutoHeight, ReadOnly, NullText, Tag, the two formats and a few event handler
            // lists are copied. Name, Enabled, BorderStyle, the Appearance objects and the Enter,
            // Leave and DoubleClick handlers keep their old values, unlike DevExpress, whose
            // Assign copies all settings and events of the item.
            AutoHeight = item.AutoHeight; readOnly = item.readOnly; nullText = item.nullText; Tag = item.Tag;
            DisplayFormat.Assign(item.DisplayFormat); EditFormat.Assign(item.EditFormat);
            EditValueChanged = item.EditValueChanged; EditValueChanging = item.EditValueChanging; Click = item.Click;
            KeyDown = item.KeyDown; KeyPress = item.KeyPress; Validating = item.Validating; CustomDisplayText = item.CustomDisplayText;
            OnPropertiesChanged();
        }
        /// <summary>
        /// BeginUpdate does nothing here, so each setter called before EndUpdate still raises
        /// PropertiesChanged, and EndUpdate raises it once more; DevExpress suppresses these
        /// notifications until the matching EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { OnPropertiesChanged(); }
        public void BeginInit() { }
        public void EndInit() { OnPropertiesChanged(); }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        public MaskProperties Mask { get; } = new MaskProperties();
        char passwordChar;
        bool useSystemPasswordChar;
        int maxLength;
        CharacterCasing casing;
        public char PasswordChar { get => passwordChar; set { passwordChar = value; OnPropertiesChanged(); } }
        public bool UseSystemPasswordChar { get => useSystemPasswordChar; set { useSystemPasswordChar = value; OnPropertiesChanged(); } }
        public int MaxLength { get => maxLength; set { maxLength = value; OnPropertiesChanged(); } }
        public CharacterCasing CharacterCasing { get => casing; set { casing = value; OnPropertiesChanged(); } }
        public HorzAlignment HorizontalAlignment { get; set; }
        public bool AllowNullInput { get; set; } = true;
        public DefaultBoolean AllowNullInputEx { get; set; }
        public bool ValidateOnEnterKey { get; set; }
        public bool HideSelection { get; set; } = true;
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.TextEdit(); e.AssignProperties(this); return e; }
        /// <summary>Without a DisplayFormat, a numeric or date mask formats the value.</summary>
        public override string GetDisplayText(object value)
        {
            if (DisplayFormat.FormatType == FormatType.None && value is IFormattable f && !string.IsNullOrEmpty(Mask.EditMask)
                && (Mask.MaskType == MaskType.Numeric || Mask.MaskType == MaskType.DateTime || Mask.MaskType == MaskType.DateTimeAdvancingCaret))
            {
                try { return f.ToString(Mask.EditMask, System.Globalization.CultureInfo.CurrentCulture); } catch (FormatException) { }
            }
            return base.GetDisplayText(value);
        }
        public override void Assign(RepositoryItem item)
        {
            if (item is RepositoryItemTextEdit t) { passwordChar = t.passwordChar; useSystemPasswordChar = t.useSystemPasswordChar; maxLength = t.maxLength; casing = t.casing; Mask.MaskType = t.Mask.MaskType; Mask.EditMask = t.Mask.EditMask; }
            base.Assign(item);
        }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public RepositoryItemButtonEdit() { Buttons.CollectionChanged += (s, e) => OnPropertiesChanged(); Buttons.SetDefault(new EditorButton()); }
        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        TextEditStyles textEditStyle;
        public TextEditStyles TextEditStyle { get => textEditStyle; set { textEditStyle = value; OnPropertiesChanged(); } }
        public BorderStyles ButtonsStyle { get; set; }
        /// <summary>
        /// Both events are raised together in the same call, with ButtonPressed first; DevExpress
        /// raises ButtonPressed when the button is pressed down and raises ButtonClick only when it
        /// is clicked.
        /// </summary>
        protected internal void RaiseButtonClick(object sender, ButtonPressedEventArgs e) { ButtonPressed?.Invoke(sender, e); ButtonClick?.Invoke(sender, e); }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.ButtonEdit(); e.AssignProperties(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            if (item is RepositoryItemButtonEdit b && !ReferenceEquals(b, this))
            {
                textEditStyle = b.textEditStyle; ButtonClick = b.ButtonClick; ButtonPressed = b.ButtonPressed;
                Buttons.Clear(); foreach (EditorButton x in b.Buttons) Buttons.Add(x);
            }
            base.Assign(item);
        }
    }

    public class RepositoryItemPopupBase : RepositoryItemButtonEdit
    {
        public RepositoryItemPopupBase() { Buttons.SetDefault(new EditorButton(ButtonPredefines.Combo)); }
        public event CloseUpEventHandler CloseUp;
        public event EventHandler Popup;
        public event CancelEventHandler QueryPopUp;
        public bool PopupSizeable { get; set; } = true;
        public bool ShowPopupShadow { get; set; } = true;
        public bool AllowDropDownWhenReadOnly { get; set; }
        public Size PopupFormSize { get; set; }
        public Size PopupFormMinSize { get; set; }
        public ShowDropDown ShowDropDown { get; set; }
        public bool ImmediatePopup { get; set; }
        protected internal void RaiseCloseUp(object sender, CloseUpEventArgs e) => CloseUp?.Invoke(sender, e);
        protected internal void RaisePopup(object sender, EventArgs e) => Popup?.Invoke(sender, e);
    }

    public class RepositoryItemComboBox : RepositoryItemPopupBase
    {
        public RepositoryItemComboBox() { Items.CollectionChanged += (s, e) => OnPropertiesChanged(); }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        public event ProcessNewValueEventHandler ProcessNewValue;
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
        public int DropDownRows { get; set; } = 7;
        public bool Sorted { get; set; }
        public bool CycleOnDblClick { get; set; } = true;
        public bool HotTrackItems { get; set; } = true;
        public AutoCompleteMode AutoComplete { get; set; }
        protected internal void RaiseSelectedIndexChanged(object sender, EventArgs e) { SelectedIndexChanged?.Invoke(sender, e); SelectedValueChanged?.Invoke(sender, e); }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.ComboBoxEdit(); e.AssignProperties(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            if (item is RepositoryItemComboBox c && !ReferenceEquals(c, this))
            {
                Items.Clear(); foreach (var x in c.Items) Items.Add(x);
                SelectedIndexChanged = c.SelectedIndexChanged; SelectedValueChanged = c.SelectedValueChanged;
            }
            base.Assign(item);
        }
    }

    /// <summary>
    /// Items here are plain objects of ComboBoxItemCollection; DevExpress's
    /// RepositoryItemImageComboBox holds ImageComboBoxItem entries, each with a value, a
    /// description and an image index.
    /// </summary>
    public class RepositoryItemImageComboBox : RepositoryItemComboBox { }
    /// <summary>
    /// No most-recently-used list is kept, so it behaves as a plain combo box; DevExpress's MRUEdit
    /// adds entered values to its Items.
    /// </summary>
    public class RepositoryItemMRUEdit : RepositoryItemComboBox { }

    public class RepositoryItemLookUpEditBase : RepositoryItemPopupBase
    {
        object dataSource; string displayMember = "", valueMember = "";
        public object DataSource { get => dataSource; set { dataSource = value; OnPropertiesChanged(); } }
        public string DisplayMember { get => displayMember; set { displayMember = value ?? ""; OnPropertiesChanged(); } }
        public string ValueMember { get => valueMember; set { valueMember = value ?? ""; OnPropertiesChanged(); } }
        public event ProcessNewValueEventHandler ProcessNewValue;

        /// <summary>The rows of DataSource (DataTable, DataView, IListSource, IList, BindingSource).</summary>
        public IList GetRows()
        {
            if (dataSource == null) return new object[0];
            var list = ListBindingHelper.GetList(dataSource, null) as IList;
            return list ?? new object[0];
        }
        /// <summary>The value of a field of a row of the data source.</summary>
        public static object GetRowValue(object row, string field)
        {
            if (row == null) return null;
            if (string.IsNullOrEmpty(field)) return row;
            if (row is System.Data.DataRowView drv) return drv.Row.Table.Columns.Contains(field) ? drv[field] : null;
            if (row is System.Data.DataRow dr) return dr.Table.Columns.Contains(field) ? dr[field] : null;
            var pd = TypeDescriptor.GetProperties(row).Find(field, true);
            return pd?.GetValue(row);
        }
        public object GetKeyValue(int index) { var rows = GetRows(); return index >= 0 && index < rows.Count ? GetRowValue(rows[index], valueMember) : null; }
        public object GetDataSourceRowByKeyValue(object keyValue)
        {
            foreach (var r in GetRows()) if (KeyEquals(GetRowValue(r, valueMember), keyValue)) return r;
            return null;
        }
        public object GetDataSourceValue(string fieldName, int rowIndex) { var rows = GetRows(); return rowIndex >= 0 && rowIndex < rows.Count ? GetRowValue(rows[rowIndex], fieldName) : null; }
        public int GetDataSourceRowIndex(string fieldName, object value)
        {
            var rows = GetRows();
            for (int i = 0; i < rows.Count; i++) if (KeyEquals(GetRowValue(rows[i], fieldName), value)) return i;
            return -1;
        }
        public object GetDisplayValueByKeyValue(object keyValue)
        {
            var r = GetDataSourceRowByKeyValue(keyValue);
            return r == null ? null : GetRowValue(r, string.IsNullOrEmpty(displayMember) ? valueMember : displayMember);
        }
        public static bool KeyEquals(object a, object b)
        {
            if (a is DBNull) a = null; if (b is DBNull) b = null;
            if (a == null || b == null) return a == null && b == null;
            if (Equals(a, b)) return true;
            try { if (a is IConvertible && b is IConvertible && !(a is string) && !(b is string)) return Convert.ToDecimal(a) == Convert.ToDecimal(b); } catch { }
            return string.Equals(Convert.ToString(a), Convert.ToString(b));
        }
        public override string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return NullText;
            var d = GetDisplayValueByKeyValue(value);
            return d == null ? (dataSource == null ? Convert.ToString(value) : NullText) : DisplayFormat.GetDisplayText(d);
        }
        public override void Assign(RepositoryItem item)
        {
            if (item is RepositoryItemLookUpEditBase l && !ReferenceEquals(l, this)) { dataSource = l.dataSource; displayMember = l.displayMember; valueMember = l.valueMember; }
            base.Assign(item);
        }
    }

    public class RepositoryItemLookUpEdit : RepositoryItemLookUpEditBase
    {
        public LookUpColumnInfoCollection Columns { get; } = new LookUpColumnInfoCollection();
        public int DropDownRows { get; set; } = 7;
        public bool ShowHeader { get; set; } = true;
        public bool ShowFooter { get; set; } = true;
        public bool ShowLines { get; set; } = true;
        public int AutoSearchColumnIndex { get; set; }
        public SearchMode SearchMode { get; set; }
        public BestFitMode BestFitMode { get; set; }
        public string KeyMember { get; set; } = "";
        public bool HighlightedItemStyle { get; set; }
        public bool CaseSensitiveSearch { get; set; }
        public int PopupWidth { get; set; }
        public PopupFilterMode PopupFilterMode { get; set; }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.LookUpEdit(); e.AssignProperties(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            if (item is RepositoryItemLookUpEdit l && !ReferenceEquals(l, this)) { Columns.Clear(); foreach (LookUpColumnInfo c in l.Columns) Columns.Add(c); }
            base.Assign(item);
        }
    }

    /// <summary>
    /// Both lookups are plain RepositoryItemLookUpEditBase settings with no popup grid View;
    /// DevExpress's GridLookUpEdit and SearchLookUpEdit show their rows in an embedded grid view,
    /// and SearchLookUpEdit adds a search panel to it.
    /// </summary>
    public class RepositoryItemGridLookUpEdit : RepositoryItemLookUpEditBase { }
    public class RepositoryItemSearchLookUpEdit : RepositoryItemLookUpEditBase { }

    public class RepositoryItemDateEdit : RepositoryItemPopupBase
    {
        public RepositoryItemDateEdit() { Mask.MaskType = MaskType.DateTime; Mask.EditMask = "d"; }
        public RepositoryItemTimeEdit CalendarTimeProperties { get; } = new RepositoryItemTimeEdit();
        public RepositoryItemTimeEdit VistaTimeProperties { get; } = new RepositoryItemTimeEdit();
        public DefaultBoolean VistaDisplayMode { get; set; }
        public DefaultBoolean VistaEditTime { get; set; }
        public DevExpress.XtraEditors.VistaCalendarViewStyle VistaCalendarViewStyle { get; set; }
        public DevExpress.XtraEditors.Repository.CalendarView CalendarView { get; set; }
        public DateTime MinValue { get; set; } = DateTime.MinValue;
        public DateTime MaxValue { get; set; } = DateTime.MinValue;
        public DateTime NullDate { get; set; } = DateTime.MinValue;
        public DefaultBoolean ShowClear { get; set; }
        public bool ShowToday { get; set; } = true;
        public override string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return NullText;
            if (value is DateTime d && string.IsNullOrEmpty(DisplayFormat.FormatString)) return d.ToShortDateString();
            return base.GetDisplayText(value);
        }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.DateEdit(); e.AssignProperties(this); return e; }
    }
    public enum CalendarView { Default, Classic, Vista, TouchUI }

    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit
    {
        public bool TimeEditStyle { get; set; }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.TimeEdit(); e.AssignProperties(this); return e; }
    }

    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        decimal min, max;
        public decimal MinValue { get => min; set { min = value; OnPropertiesChanged(); } }
        public decimal MaxValue { get => max; set { max = value; OnPropertiesChanged(); } }
        public decimal Increment { get; set; } = 1;
        public bool IsFloatValue { get; set; } = true;
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.SpinEdit(); e.AssignProperties(this); return e; }
    }
    /// <summary>
    /// Here it is a SpinEdit item with no calculator; DevExpress's RepositoryItemCalcEdit is a
    /// popup editor whose drop-down is a calculator.
    /// </summary>
    public class RepositoryItemCalcEdit : RepositoryItemSpinEdit { }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public bool WordWrap { get; set; } = true;
        public ScrollBars ScrollBars { get; set; } = ScrollBars.Vertical;
        public bool AcceptsReturn { get; set; } = true;
        public bool AcceptsTab { get; set; }
        public int LinesCount { get; set; }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.MemoEdit(); e.AssignProperties(this); return e; }
    }

    public class RepositoryItemMemoExEdit : RepositoryItemPopupBase
    {
        public bool ShowIcon { get; set; } = true;
        public bool WordWrap { get; set; } = true;
        public ScrollBars ScrollBars { get; set; } = ScrollBars.Vertical;
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.MemoExEdit(); e.AssignProperties(this); return e; }
    }

    public class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemHyperLinkEdit() { Buttons.Clear(); }
        public event EventHandler OpenLink;
        public bool SingleClick { get; set; }
        public string Caption { get; set; } = "";
        public Color LinkColor { get; set; }
        protected internal void RaiseOpenLink(object sender, EventArgs e) => OpenLink?.Invoke(sender, e);
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.HyperLinkEdit(); e.AssignProperties(this); return e; }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        string caption = "";
        public string Caption { get => caption; set { caption = value ?? ""; OnPropertiesChanged(); } }
        public CheckStyles CheckStyle { get; set; }
        public CheckBoxOptions CheckBoxOptions { get; } = new CheckBoxOptions();
        public CheckEditImageOptions ImageOptions { get; } = new CheckEditImageOptions();
        public Image PictureChecked { get => ImageOptions.ImageChecked; set => ImageOptions.ImageChecked = value; }
        public Image PictureUnchecked { get => ImageOptions.ImageUnchecked; set => ImageOptions.ImageUnchecked = value; }
        public Image PictureGrayed { get => ImageOptions.ImageGrayed; set => ImageOptions.ImageGrayed = value; }
        public object ValueChecked { get; set; } = true;
        public object ValueUnchecked { get; set; } = false;
        public object ValueGrayed { get; set; }
        public string DisplayValueChecked { get; set; } = "";
        public string DisplayValueUnchecked { get; set; } = "";
        public string DisplayValueGrayed { get; set; } = "";
        public bool AllowGrayed { get; set; }
        public bool FullFocusRect { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public HorzAlignment GlyphVAlignment { get; set; }
        public int RadioGroupIndex { get; set; } = -1;
        protected internal void RaiseCheckedChanged(object sender, EventArgs e) { CheckedChanged?.Invoke(sender, e); CheckStateChanged?.Invoke(sender, e); }

        /// <summary>Whether a value counts as checked (ValueChecked, true, 1, "True", "S").</summary>
        public bool IsChecked(object value)
        {
            if (value == null || value is DBNull) return false;
            if (RepositoryItemLookUpEditBase.KeyEquals(value, ValueChecked)) return true;
            if (RepositoryItemLookUpEditBase.KeyEquals(value, ValueUnchecked)) return false;
            if (value is bool b) return b;
            if (value is string s) return s.Equals("true", StringComparison.OrdinalIgnoreCase) || s == "1";
            try { return Convert.ToDecimal(value) != 0; } catch { return false; }
        }
        public override string GetDisplayText(object value)
        {
            bool c = IsChecked(value);
            string t = c ? DisplayValueChecked : DisplayValueUnchecked;
            return string.IsNullOrEmpty(t) ? (c ? "Sí" : "No") : t;
        }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.CheckEdit(); e.AssignProperties(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            if (item is RepositoryItemCheckEdit c && !ReferenceEquals(c, this)) { caption = c.caption; ValueChecked = c.ValueChecked; ValueUnchecked = c.ValueUnchecked; CheckedChanged = c.CheckedChanged; CheckStyle = c.CheckStyle; }
            base.Assign(item);
        }
    }
    public class RepositoryItemToggleSwitch : RepositoryItemCheckEdit { }

    public class RepositoryItemRadioGroup : RepositoryItem
    {
        public RepositoryItemRadioGroup() { Items.CollectionChanged += (s, e) => OnPropertiesChanged(); }
        public event EventHandler SelectedIndexChanged;
        public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
        public int Columns { get; set; }
        public bool EnableFocusRect { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public HorzAlignment ItemHorzAlignment { get; set; }
        protected internal void RaiseSelectedIndexChanged(object sender, EventArgs e) => SelectedIndexChanged?.Invoke(sender, e);
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.RadioGroup(); e.AssignProperties(this); return e; }
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        public DevExpress.XtraEditors.Controls.PictureSizeMode SizeMode { get; set; }
        public DevExpress.XtraEditors.Controls.PictureStoreMode PictureStoreMode { get; set; }
        public bool ShowMenu { get; set; } = true;
        public DefaultBoolean ShowZoomSubMenu { get; set; }
        public HorzAlignment PictureAlignment { get; set; }
        public Image InitialImage { get; set; }
        public Image ErrorImage { get; set; }
        public override string GetDisplayText(object value) => "";
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.PictureEdit(); e.AssignProperties(this); return e; }
    }

    public class RepositoryItemBaseProgressBar : RepositoryItem
    {
        public bool ShowTitle { get; set; }
        public ProgressViewStyle ProgressViewStyle { get; set; }
        public Color StartColor { get; set; }
        public Color EndColor { get; set; }
        public bool PercentView { get; set; } = true;
        public DevExpress.XtraEditors.Controls.ProgressKind ProgressKind { get; set; }
    }
    public class RepositoryItemProgressBar : RepositoryItemBaseProgressBar
    {
        public int Minimum { get; set; }
        public int Maximum { get; set; } = 100;
        public int Step { get; set; } = 10;
        public override string GetDisplayText(object value) => value == null || value is DBNull ? "" : Convert.ToString(value) + (PercentView ? "%" : "");
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.ProgressBarControl(); e.AssignProperties(this); return e; }
    }
    public class RepositoryItemMarqueeProgressBar : RepositoryItemBaseProgressBar
    {
        public int MarqueeAnimationSpeed { get; set; } = 100;
        public bool Stopped { get; set; }
        public override DevExpress.XtraEditors.BaseEdit CreateEditor() { var e = new DevExpress.XtraEditors.MarqueeProgressBarControl(); e.AssignProperties(this); return e; }
    }

    /// <summary>The repository of a grid / ribbon (its RepositoryItems).</summary>
    public class RepositoryItemCollection : CollectionBase
    {
        public RepositoryItem this[int index] => (RepositoryItem)List[index];
        public RepositoryItem this[string name] { get { foreach (RepositoryItem r in List) if (r.Name == name) return r; return null; } }
        public int Add(RepositoryItem item) => List.Contains(item) ? List.IndexOf(item) : List.Add(item);
        public RepositoryItem Add(string editorName)
        {
            RepositoryItem r;
            switch (editorName)
            {
                case "CheckEdit": r = new RepositoryItemCheckEdit(); break;
                case "LookUpEdit": r = new RepositoryItemLookUpEdit(); break;
                case "ComboBoxEdit": r = new RepositoryItemComboBox(); break;
                case "ButtonEdit": r = new RepositoryItemButtonEdit(); break;
                case "MemoEdit": r = new RepositoryItemMemoEdit(); break;
                case "DateEdit": r = new RepositoryItemDateEdit(); break;
                case "SpinEdit": r = new RepositoryItemSpinEdit(); break;
                default: r = new RepositoryItemTextEdit(); break;
            }
            List.Add(r); return r;
        }
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) Add(i); }
        public bool Contains(RepositoryItem item) => List.Contains(item);
        public void Remove(RepositoryItem item) => List.Remove(item);
    }

    public class PersistentRepository : Component
    {
        public PersistentRepository() { }
        public PersistentRepository(IContainer container) { container?.Add(this); }
        public RepositoryItemCollection Items { get; } = new RepositoryItemCollection();
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum PictureSizeMode { Clip, Stretch, Zoom, Squeeze, StretchHorizontal, StretchVertical }
    public enum PictureStoreMode { Default, Image, ByteArray }
    public enum ProgressKind { Horizontal, Vertical }
}
