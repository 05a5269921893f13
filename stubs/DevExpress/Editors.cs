// Stand-in for DevExpress WinForms: DevExpress.XtraEditors editors (TextEdit, ButtonEdit, ComboBoxEdit, LookUpEdit,
// DateEdit, TimeEdit, SpinEdit, MemoEdit, CheckEdit, RadioGroup, PictureEdit, progress bars …). Each editor is a plain
// System.Windows.Forms control hosting a WinForms control; EditValue is the value shown, EditValueChanged is raised
// when it changes (from code or from the user). Own code; only the members the project uses.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>The base of the editors: a Properties object, an EditValue and the events around it.</summary>
    [ToolboxItem(false)]
    public class BaseEdit : Control, ISupportInitialize
    {
        /// <summary>
        /// Empty in this stub, so settings made between BeginInit and EndInit take effect at once,
        /// unlike DevExpress editors, which hold back their updates until EndInit.
        /// </summary>
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        RepositoryItem properties;
        protected object editValue;
        protected int updating;
        protected Control Inner;

        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event EventHandler Modified;
        public event CustomDisplayTextEventHandler CustomDisplayText;

        public BaseEdit()
        {
            properties = CreateRepositoryItem();
            properties.OwnerEdit = this;
            properties.PropertiesChanged += (s, e) => { if (Inner != null) OnPropertiesChanged(); };
            properties.Appearance.Changed += (s, e) => { if (Inner != null) properties.Appearance.ApplyTo(Inner); };
            Size = new Size(100, 20);
        }
        protected virtual RepositoryItem CreateRepositoryItem() => new RepositoryItem();
        public RepositoryItem Properties => properties;
        public virtual string EditorTypeName => GetType().Name;

        /// <summary>Puts a hosted WinForms control in the editor and forwards its input events.</summary>
        protected void SetInner(Control c)
        {
            Inner = c;
            c.Dock = DockStyle.Fill;
            c.KeyDown += (s, e) => { OnKeyDown(e); properties.RaiseKeyDown(this, e); };
            c.KeyUp += (s, e) => OnKeyUp(e);
            c.KeyPress += (s, e) => { OnKeyPress(e); properties.RaiseKeyPress(this, e); };
            c.Click += (s, e) => { OnClick(e); properties.RaiseClick(this, e); };
            c.DoubleClick += (s, e) => { OnDoubleClick(e); properties.RaiseDoubleClick(this, e); };
            c.MouseDown += (s, e) => OnMouseDown(e);
            c.MouseUp += (s, e) => OnMouseUp(e);
            c.Validating += (s, e) => properties.RaiseValidating(this, e);
            c.Enter += (s, e) => properties.RaiseEnter(this, e);
            c.Leave += (s, e) => properties.RaiseLeave(this, e);
            Controls.Add(c);
        }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Inner?.Focus(); }

        /// <summary>Copies the settings of a repository item (grid in-place editing, CreateEditor).</summary>
        public void AssignProperties(RepositoryItem item) { if (!ReferenceEquals(item, properties)) properties.Assign(item); }

        /// <summary>Refreshes the hosted control after a Properties setting changed.</summary>
        protected virtual void OnPropertiesChanged() { UpdateDisplay(); }
        /// <summary>Shows editValue in the hosted control.</summary>
        protected virtual void UpdateDisplay() { }

        [Bindable(true)]
        public virtual object EditValue { get => editValue; set => ChangeEditValue(value, true); }

        /// <summary>Sets the value; fromCode = the hosted control must show it. Raises EditValueChanging / EditValueChanged.</summary>
        protected bool ChangeEditValue(object value, bool fromCode)
        {
            if (SameValue(editValue, value)) { if (fromCode) { updating++; try { UpdateDisplay(); } finally { updating--; } } return true; }
            var ce = new ChangingEventArgs(editValue, value);
            EditValueChanging?.Invoke(this, ce);
            properties.RaiseEditValueChanging(this, ce);
            if (ce.Cancel) { updating++; try { UpdateDisplay(); } finally { updating--; } return false; }
            editValue = ce.NewValue;
            if (fromCode) { updating++; try { UpdateDisplay(); } finally { updating--; } }
            else IsModified = true;
            OnEditValueChanged();
            return true;
        }
        static bool SameValue(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull ? a == b || (a is DBNull && b is DBNull) : false;
            return a.Equals(b) && (b == null || a.GetType() == b.GetType());
        }
        protected virtual void OnEditValueChanged()
        {
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            properties.RaiseEditValueChanged(this, EventArgs.Empty);
            if (IsModified) Modified?.Invoke(this, EventArgs.Empty);
        }

        public bool IsModified { get; set; }
        public virtual object OldEditValue { get; protected set; }
        /// <summary>
        /// Only stored in this stub: pressing Enter does not move focus, unlike DevExpress, where
        /// this setting sends focus to the next control.
        /// </summary>
        public bool EnterMoveNextControl { get; set; }
        public bool InplaceType { get; set; }
        /// <summary>
        /// Only stored in this stub: no shared appearance is taken from the controller, unlike
        /// DevExpress, where the style controller's appearance and border settings are applied to
        /// the editor.
        /// </summary>
        public IStyleController StyleController { get; set; }
        public DevExpress.Utils.Menu.IDXMenuManager MenuManager { get; set; }
        /// <summary>
        /// Only stored in this stub: no error icon or error hint appears, unlike DevExpress, where
        /// a non-empty ErrorText shows an error icon beside the editor with the text as its hint.
        /// </summary>
        public string ErrorText { get; set; }
        /// <summary>
        /// A new object that is never read in this stub, so no skin or paint style reaches the
        /// hosted WinForms control, unlike DevExpress, which paints the editor with the chosen
        /// skin.
        /// </summary>
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        /// <summary>
        /// SuperTip and ToolTip are only stored in this stub and never shown on hover, unlike
        /// DevExpress, which shows them when the pointer rests on the editor.
        /// </summary>
        public SuperToolTip SuperTip { get; set; }
        public string ToolTip { get; set; }
        public ToolTipController ToolTipController { get; set; }
        public bool ReadOnly { get => properties.ReadOnly; set => properties.ReadOnly = value; }
        public BorderStyles BorderStyle { get => properties.BorderStyle; set => properties.BorderStyle = value; }
        public virtual string DisplayText => properties.GetDisplayText(editValue);
        public bool IsEditorActive => ContainsFocus;
        public virtual void SelectAll() { (Inner as TextBoxBase)?.SelectAll(); }
        public virtual void Reset() { EditValue = null; }
        public bool DoValidate() => Validate();
        /// <summary>
        /// Ignores mode, does nothing and returns nothing in this stub, unlike DevExpress, where
        /// DoValidate validates the editor's value and returns whether it passed; the parameterless
        /// overload above does run Validate.
        /// </summary>
        public void DoValidate(object mode) { }
        public virtual void ShowPopup() { }
        public virtual void ClosePopup() { }
        public virtual void RefreshEditValue() { updating++; try { UpdateDisplay(); } finally { updating--; } }
        /// <summary>
        /// Empty in this stub: the key is not passed to the editor, unlike DevExpress, where
        /// SendKey forwards a keystroke to the editor, as a grid does when typing opens an in-place
        /// editor.
        /// </summary>
        public void SendKey(object message, KeyEventArgs e) { }
        public bool Validate() { var e = new CancelEventArgs(); OnValidating(e); return !e.Cancel; }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); }
        public override string Text
        {
            get => Inner != null ? Inner.Text : base.Text;
            set => SetText(value);
        }
        protected virtual void SetText(string value) { EditValue = value; }
    }

    /// <summary>A one-line text editor on a TextBox.</summary>
    public class TextEdit : BaseEdit
    {
        protected TextBox Box;
        public TextEdit()
        {
            Box = CreateBox();
            SetInner(Box);
            Box.TextChanged += (s, e) =>
            {
                OnTextChanged(e);
                if (updating == 0) ChangeEditValue(ParseText(Box.Text), false);
            };
            OnPropertiesChanged();
        }
        protected virtual TextBox CreateBox() => new TextBox();
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTextEdit();
        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;
        public TextBox MaskBox => Box;

        protected override void OnPropertiesChanged()
        {
            var p = Properties;
            Box.ReadOnly = p.ReadOnly;
            Box.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
            Box.CharacterCasing = p.CharacterCasing;
            if (p.UseSystemPasswordChar) Box.UseSystemPasswordChar = true;
            else if (p.PasswordChar != '\0') Box.PasswordChar = p.PasswordChar;
            p.Appearance.ApplyTo(Box);
            base.OnPropertiesChanged();
        }
        /// <summary>The value the typed text stands for: a number under a numeric mask, else the text.</summary>
        protected virtual object ParseText(string text)
        {
            // No mask is enforced while typing in this stub; the mask only decides how ParseText
            // reads the text, and only a Numeric mask changes anything. DevExpress masks, by
            // contrast, restrict and format input as it is typed.
            if (Properties.Mask.MaskType == DevExpress.XtraEditors.Mask.MaskType.Numeric)
            {
                if (string.IsNullOrWhiteSpace(text)) return null;
                decimal d;
                var t = text.Replace("$", "").Replace("%", "").Trim();
                if (decimal.TryParse(t, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, out d)) return d;
                if (decimal.TryParse(t, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, out d)) return d;
            }
            return text;
        }
        protected override void UpdateDisplay()
        {
            string t = editValue is string s ? s : (editValue == null || editValue is DBNull ? "" : Properties.GetDisplayText(editValue));
            if (Box.Text != t) Box.Text = t;
        }
        protected override void SetText(string value) { EditValue = value; }
        public override void SelectAll() => Box.SelectAll();
        public int SelectionStart { get => Box.SelectionStart; set => Box.SelectionStart = value; }
        public int SelectionLength { get => Box.SelectionLength; set => Box.SelectionLength = value; }
        public string SelectedText { get => Box.SelectedText; set => Box.SelectedText = value; }
        public void Select(int start, int length) => Box.Select(start, length);
        public void DeselectAll() => Box.DeselectAll();
        public void ScrollToCaret() => Box.ScrollToCaret();
        public void AppendText(string text) => Box.AppendText(text);
        public void Copy() => Box.Copy();
        public void Paste() => Box.Paste();
        public void Cut() => Box.Cut();
        public int MaxLength { get => Properties.MaxLength; set => Properties.MaxLength = value; }
        public event EventHandler Spin;
    }

    /// <summary>A text editor with buttons beside it; pressing one raises ButtonClick.</summary>
    public class ButtonEdit : TextEdit
    {
        readonly FlowLayoutPanel buttonPanel = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, WrapContents = false, Margin = Padding.Empty, Padding = Padding.Empty };
        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;
        public ButtonEdit()
        {
            Controls.Add(buttonPanel);
            buttonPanel.SendToBack();
            BuildButtons();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        protected override void OnPropertiesChanged()
        {
            base.OnPropertiesChanged();
            Box.ReadOnly = Properties.ReadOnly || Properties.TextEditStyle != TextEditStyles.Standard;
            Box.Visible = Properties.TextEditStyle != TextEditStyles.HideTextEditor;
            BuildButtons();
        }
        /// <summary>One WinForms button for each visible EditorButton of Properties.Buttons.</summary>
        protected virtual void BuildButtons()
        {
            if (buttonPanel == null) return;
            buttonPanel.Controls.Clear();
            if (!ShowsButtons) return;
            foreach (EditorButton eb in Properties.Buttons)
            {
                if (!eb.Visible) continue;
                var b = new EditorButtonControl { Caption = eb.DisplayText, AccessibleName = eb.DisplayText, Image = eb.Image, Enabled = eb.Enabled, Width = eb.Width > 0 ? eb.Width : Math.Max(26, TextRenderer.MeasureText(eb.DisplayText, Font).Width + 12), Height = 20, Margin = Padding.Empty, Padding = Padding.Empty, TabStop = false, Tag = eb };
                var button = eb;
                b.Click += (s, e) => PerformClick(button);
                buttonPanel.Controls.Add(b);
            }
        }
        protected virtual bool ShowsButtons => true;
        /// <summary>Presses a button as the user would.</summary>
        public void PerformClick(EditorButton button)
        {
            if (button == null || !Enabled) return;
            var e = new ButtonPressedEventArgs(button);
            ButtonPressed?.Invoke(this, e);
            ButtonClick?.Invoke(this, e);
            Properties.RaiseButtonClick(this, e);
            OnButtonClick(button);
        }
        protected virtual void OnButtonClick(EditorButton button) { }
    }

    /// <summary>The WinForms button of an EditorButton; draws its caption itself so it fits a 20-pixel editor.</summary>
    public class EditorButtonControl : Button
    {
        public string Caption { get; set; } = "";
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Image == null && !string.IsNullOrEmpty(Caption))
                TextRenderer.DrawText(e.Graphics, Caption, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
        }
    }

    public class HyperLinkEdit : ButtonEdit
    {
        public event EventHandler OpenLink;
        /// <summary>
        /// Raises OpenLink on every click of the text box and never opens the link itself, unlike
        /// DevExpress, which opens the link when the OpenLink handler does not mark it handled.
        /// </summary>
        public HyperLinkEdit() { Box.ForeColor = Color.Blue; Box.Click += (s, e) => { OpenLink?.Invoke(this, e); Properties.RaiseOpenLink(this, e); }; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemHyperLinkEdit();
        public new RepositoryItemHyperLinkEdit Properties => (RepositoryItemHyperLinkEdit)base.Properties;
    }

    public class PopupBaseEdit : ButtonEdit
    {
        public event CloseUpEventHandler CloseUp;
        public event EventHandler Popup;
        public event CancelEventHandler QueryPopUp;
        public event EventHandler Closed;
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupBase();
        public new RepositoryItemPopupBase Properties => (RepositoryItemPopupBase)base.Properties;
        public bool IsPopupOpen { get; protected set; }
        protected void RaisePopup() { Popup?.Invoke(this, EventArgs.Empty); Properties.RaisePopup(this, EventArgs.Empty); }
        protected void RaiseCloseUp(object value) { var e = new CloseUpEventArgs(true) { Value = value }; CloseUp?.Invoke(this, e); Properties.RaiseCloseUp(this, e); Closed?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>A drop-down list of Properties.Items on a ComboBox; EditValue is the chosen item (or the typed text).</summary>
    public class ComboBoxEdit : PopupBaseEdit
    {
        protected ComboBox Combo;
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        public ComboBoxEdit()
        {
            Box.Visible = false;
            Combo = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDown };
            Controls.Add(Combo);
            Combo.BringToFront();
            Combo.KeyDown += (s, e) => OnKeyDown(e);
            Combo.KeyPress += (s, e) => OnKeyPress(e);
            Combo.DropDown += (s, e) => RaisePopup();
            Combo.DropDownClosed += (s, e) => RaiseCloseUp(EditValue);
            Combo.SelectedIndexChanged += (s, e) =>
            {
                if (updating > 0) return;
                ChangeEditValue(Combo.SelectedItem, false);
                RaiseSelectedIndexChanged();
            };
            Combo.TextChanged += (s, e) =>
            {
                OnTextChanged(e);
                if (updating > 0 || Combo.SelectedIndex >= 0 || Combo.DropDownStyle == ComboBoxStyle.DropDownList) return;
                ChangeEditValue(Combo.Text, false);
            };
            OnPropertiesChanged();
        }
        void RaiseSelectedIndexChanged()
        {
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            SelectedValueChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseSelectedIndexChanged(this, EventArgs.Empty);
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemComboBox();
        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;
        protected override bool ShowsButtons => false;
        protected override void OnPropertiesChanged()
        {
            base.OnPropertiesChanged();
            if (Combo == null) return;
            updating++;
            try
            {
                Combo.DropDownStyle = Properties.TextEditStyle == TextEditStyles.Standard && !Properties.ReadOnly ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
                Combo.Enabled = !Properties.ReadOnly || Properties.AllowDropDownWhenReadOnly;
                Combo.MaxDropDownItems = Math.Max(1, Properties.DropDownRows);
                Combo.Sorted = Properties.Sorted;
                Combo.Items.Clear();
                foreach (var i in Properties.Items) Combo.Items.Add(i);
                Properties.Appearance.ApplyTo(Combo);
                UpdateDisplay();
            }
            finally { updating--; }
        }
        protected override void UpdateDisplay()
        {
            if (Combo == null) return;
            int i = editValue == null ? -1 : Combo.Items.IndexOf(editValue);
            if (i < 0 && editValue != null) for (int k = 0; k < Combo.Items.Count; k++) if (Convert.ToString(Combo.Items[k]) == Convert.ToString(editValue)) { i = k; break; }
            Combo.SelectedIndex = i;
            if (i < 0 && Combo.DropDownStyle == ComboBoxStyle.DropDown) Combo.Text = editValue == null || editValue is DBNull ? "" : Properties.GetDisplayText(editValue);
        }
        public override string Text { get => Combo != null ? Combo.Text : base.Text; set => SetText(value); }
        protected override void SetText(string value)
        {
            int i = -1;
            if (Combo != null) for (int k = 0; k < Combo.Items.Count; k++) if (Convert.ToString(Combo.Items[k]) == value) { i = k; break; }
            EditValue = i >= 0 ? Combo.Items[i] : value;
        }
        public int SelectedIndex
        {
            // From EditValue, not from the ComboBox: Mono's ComboBox drops its index when Return closes the list.
            get => editValue == null ? -1 : Properties.Items.IndexOf(editValue);
            set { EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value] : null; }
        }
        public object SelectedItem { get => SelectedIndex >= 0 ? Properties.Items[SelectedIndex] : null; set { EditValue = value; } }
        /// <summary>Set from code; raises SelectedIndexChanged when the value's place in the items changes.</summary>
        public override object EditValue { get => editValue; set { int old = SelectedIndex; ChangeEditValue(value, true); if (SelectedIndex != old) RaiseSelectedIndexChanged(); } }
        public override void ShowPopup() { Combo.DroppedDown = true; }
        public override void ClosePopup() { Combo.DroppedDown = false; }
        public override void SelectAll() { Combo.SelectAll(); }
    }

    /// <summary>
    /// Adds nothing to ComboBoxEdit in this stub, so EditValue is the chosen item itself, unlike
    /// DevExpress, where items carry a value, a description and an image and EditValue is the
    /// item's value.
    /// </summary>
    public class ImageComboBoxEdit : ComboBoxEdit { }
    /// <summary>
    /// Adds nothing to ComboBoxEdit in this stub, so typed entries are never added to the list,
    /// unlike DevExpress, where this editor keeps a list of recently entered values.
    /// </summary>
    public class MRUEdit : ComboBoxEdit { }

    /// <summary>A lookup: lists the rows of Properties.DataSource by DisplayMember; EditValue is the ValueMember of the chosen row.</summary>
    public class LookUpEditBase : PopupBaseEdit
    {
        protected ComboBox Combo;
        IList rows = new object[0];
        sealed class Entry
        {
            public object Row, Value; public string Display;
            public override string ToString() => Display;
        }
        public LookUpEditBase()
        {
            Box.Visible = false;
            // The drop-down is a plain one-column ComboBox showing only the display member, unlike
            // DevExpress, whose lookup popup shows a grid of the columns in Properties.Columns
            // with headers.
            Combo = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
            Controls.Add(Combo);
            Combo.BringToFront();
            Combo.KeyDown += (s, e) =>
            {
                OnKeyDown(e);
                if (!e.Handled && e.KeyCode == Keys.Delete && !Properties.ReadOnly) { EditValue = null; e.Handled = true; }
            };
            Combo.DropDown += (s, e) => { Rebuild(); RaisePopup(); };
            Combo.DropDownClosed += (s, e) => RaiseCloseUp(EditValue);
            Combo.SelectedIndexChanged += (s, e) =>
            {
                if (updating > 0) return;
                var en = Combo.SelectedItem as Entry;
                ChangeEditValue(en?.Value, false);
            };
            Rebuild();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEdit();
        public new RepositoryItemLookUpEditBase Properties => (RepositoryItemLookUpEditBase)base.Properties;
        protected override bool ShowsButtons => false;
        protected override void OnPropertiesChanged() { base.OnPropertiesChanged(); Rebuild(); }

        /// <summary>Reads the data source again and selects the row of EditValue.</summary>
        protected void Rebuild()
        {
            if (Combo == null) return;
            updating++;
            try
            {
                var p = Properties;
                rows = p.GetRows();
                string dm = string.IsNullOrEmpty(p.DisplayMember) ? p.ValueMember : p.DisplayMember;
                Combo.Items.Clear();
                foreach (var r in rows)
                {
                    var d = RepositoryItemLookUpEditBase.GetRowValue(r, dm);
                    Combo.Items.Add(new Entry { Row = r, Value = RepositoryItemLookUpEditBase.GetRowValue(r, p.ValueMember), Display = p.DisplayFormat.GetDisplayText(d) });
                }
                Combo.Enabled = !p.ReadOnly || p.AllowDropDownWhenReadOnly;
                p.Appearance.ApplyTo(Combo);
                UpdateDisplay();
            }
            finally { updating--; }
        }
        protected override void UpdateDisplay()
        {
            if (Combo == null) return;
            int idx = -1;
            if (editValue != null && !(editValue is DBNull))
                for (int i = 0; i < Combo.Items.Count; i++)
                    if (RepositoryItemLookUpEditBase.KeyEquals(((Entry)Combo.Items[i]).Value, editValue)) { idx = i; break; }
            if (idx < 0 && editValue != null && !(editValue is DBNull) && Properties.GetRows().Count != Combo.Items.Count) { Rebuild(); return; }
            if (Combo.SelectedIndex != idx) Combo.SelectedIndex = idx;
        }
        public override string Text { get => Combo != null && Combo.SelectedItem != null ? Combo.Text : (Combo != null ? Properties.NullText : base.Text); set => SetText(value); }
        protected override void SetText(string value)
        {
            if (Combo == null) return;
            foreach (Entry en in Combo.Items) if (en.Display == value) { EditValue = en.Value; return; }
        }
        public int ItemIndex
        {
            get => Combo.SelectedIndex;
            set { EditValue = value >= 0 && value < Combo.Items.Count ? ((Entry)Combo.Items[value]).Value : null; }
        }
        /// <summary>The data source row of EditValue (DataRowView for a DataTable).</summary>
        public object GetSelectedDataRow() => (Combo.SelectedItem as Entry)?.Row;
        public object GetColumnValue(string fieldName) => RepositoryItemLookUpEditBase.GetRowValue(GetSelectedDataRow(), fieldName);
        public object GetColumnValue(LookUpColumnInfo column) => GetColumnValue(column.FieldName);
        public override void ShowPopup() { Combo.DroppedDown = true; }
        public override void ClosePopup() { Combo.DroppedDown = false; }
        public override void RefreshEditValue() => Rebuild();
    }

    public class LookUpEdit : LookUpEditBase
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEdit();
        public new RepositoryItemLookUpEdit Properties => (RepositoryItemLookUpEdit)base.Properties;
    }

    /// <summary>A date editor: the date is typed in the text box (parsed by the display format) or chosen in a
    /// DateTimePicker's drop-down beside it; EditValue is a DateTime, or null when empty.</summary>
    public class DateEdit : PopupBaseEdit
    {
        protected DateTimePicker Picker;
        public event EventHandler DateTimeChanged;
        public DateEdit()
        {
            Picker = new DateTimePicker { Dock = DockStyle.Right, Width = 20, Format = DateTimePickerFormat.Custom, TabStop = false };
            Controls.Add(Picker);
            Box.KeyDown += (s, e) => { if (e.KeyCode == Keys.Return) CommitText(); };
            Box.Leave += (s, e) => CommitText();
            Picker.KeyDown += (s, e) =>
            {
                OnKeyDown(e);
                if (e.KeyCode == Keys.Delete && !Properties.ReadOnly) { EditValue = null; e.Handled = true; }
                else if (editValue == null && !Properties.ReadOnly && (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)) { ChangeEditValue(Picker.Value.Date, false); UpdateDisplay(); e.Handled = true; }
            };
            Picker.DropDown += (s, e) => RaisePopup();
            Picker.CloseUp += (s, e) =>
            {
                if (editValue == null && !Properties.ReadOnly) { ChangeEditValue(ShowsTime ? Picker.Value : Picker.Value.Date, false); UpdateDisplay(); }
                RaiseCloseUp(EditValue);
            };
            Picker.ValueChanged += (s, e) =>
            {
                if (updating > 0) return;
                var v = Picker.Value;
                if (!ShowsTime) v = v.Date;
                else if (editValue is DateTime old && !PickerShowsTime) v = v.Date + old.TimeOfDay;
                ChangeEditValue(v, false);
                DateTimeChanged?.Invoke(this, EventArgs.Empty);
                UpdateDisplay();
            };
            OnPropertiesChanged();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemDateEdit();
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;
        protected override bool ShowsButtons => false;
        string FormatString
        {
            get
            {
                var f = Properties.DisplayFormat.FormatString;
                if (string.IsNullOrEmpty(f)) f = Properties.EditFormat.FormatString;
                if (string.IsNullOrEmpty(f) && Properties.Mask.MaskType == DevExpress.XtraEditors.Mask.MaskType.DateTime) f = Properties.Mask.EditMask;
                if (string.IsNullOrEmpty(f) || f == "d") f = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
                else if (f == "g" || f == "G") f = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern + " HH:mm";
                return f;
            }
        }
        bool PickerShowsTime => FormatString.Contains("H") || FormatString.Contains("h") || FormatString.Contains("m") && FormatString.Contains(":");
        bool ShowsTime => PickerShowsTime || editValue is DateTime d && d.TimeOfDay != TimeSpan.Zero;
        protected override void OnPropertiesChanged()
        {
            base.OnPropertiesChanged();
            if (Picker == null) return;
            Picker.Enabled = !Properties.ReadOnly;
            updating++; try { UpdateDisplay(); } finally { updating--; }
        }
        /// <summary>A typed date in the display format counts at once; other text is left as typed until committed.</summary>
        protected override object ParseText(string text)
        {
            DateTime d;
            if (string.IsNullOrWhiteSpace(text)) return null;
            if (!DateTime.TryParseExact(text.Trim(), FormatString, System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.None, out d)) return editValue;
            updating++; try { if (d >= Picker.MinDate && d <= Picker.MaxDate) Picker.Value = d; } finally { updating--; }
            return ShowsTime ? d : d.Date;
        }
        /// <summary>Return or leaving the box: any date the text stands for becomes the value; the box shows it formatted.</summary>
        void CommitText()
        {
            DateTime d;
            if (!Properties.ReadOnly && DateTime.TryParse(Box.Text, out d)) ChangeEditValue(ShowsTime ? d : d.Date, false);
            RefreshEditValue();
        }
        protected override void UpdateDisplay()
        {
            if (Picker == null) return;
            var t = editValue is DateTime v ? v.ToString(FormatString) : "";
            if (Box.Text != t) { updating++; try { Box.Text = t; } finally { updating--; } }
            if (editValue is DateTime d && d >= Picker.MinDate && d <= Picker.MaxDate)
            {
                Picker.CustomFormat = FormatString;
                if (Picker.Value != d) { updating++; try { Picker.Value = d; } finally { updating--; } }
            }
            else Picker.CustomFormat = " ";
        }
        public override object EditValue
        {
            get => editValue;
            set
            {
                if (value is string s) { DateTime d; value = DateTime.TryParse(s, out d) ? (object)d : null; }
                else if (value is DBNull) value = null;
                ChangeEditValue(value, true);
            }
        }
        public DateTime DateTime
        {
            get => editValue is DateTime d ? d : DateTime.MinValue;
            set => EditValue = value == DateTime.MinValue ? null : (object)value;
        }
        public DateTime DateTimeOffset => DateTime;
        public override string Text { get => editValue is DateTime d ? d.ToString(FormatString) : ""; set => EditValue = value; }
        public override void ShowPopup() { Picker.Focus(); SendKeys.Send("%{DOWN}"); }
    }

    /// <summary>A time editor; EditValue / Time is a DateTime.</summary>
    public class TimeEdit : BaseEdit
    {
        readonly DateTimePicker picker;
        public TimeEdit()
        {
            picker = new DateTimePicker { Format = DateTimePickerFormat.Time, ShowUpDown = true };
            SetInner(picker);
            picker.ValueChanged += (s, e) => { if (updating == 0) ChangeEditValue(picker.Value, false); };
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTimeEdit();
        public new RepositoryItemTimeEdit Properties => (RepositoryItemTimeEdit)base.Properties;
        protected override void UpdateDisplay() { if (picker != null && editValue is DateTime d && d >= picker.MinDate && d <= picker.MaxDate) picker.Value = d; }
        public DateTime Time { get => editValue is DateTime d ? d : picker.Value; set => EditValue = value; }
        public override object EditValue
        {
            get => editValue;
            set { if (value is string s) { DateTime d; value = DateTime.TryParse(s, out d) ? (object)d : null; } else if (value is TimeSpan ts) value = DateTime.Today + ts; ChangeEditValue(value, true); }
        }
    }

    /// <summary>A number editor on a NumericUpDown; EditValue / Value is a decimal.</summary>
    public class SpinEdit : BaseEdit
    {
        readonly NumericUpDown num;
        public SpinEdit()
        {
            num = new NumericUpDown { Minimum = decimal.MinValue, Maximum = decimal.MaxValue, DecimalPlaces = 0, ThousandsSeparator = false };
            SetInner(num);
            editValue = 0m;
            num.ValueChanged += (s, e) => { if (updating == 0) ChangeEditValue(num.Value, false); };
            // Mono's NumericUpDown takes typed text into Value only when it loses focus.
            num.TextChanged += (s, e) => { if (updating == 0 && decimal.TryParse(num.Text, out decimal d) && d >= num.Minimum && d <= num.Maximum) ChangeEditValue(d, false); };
            OnPropertiesChanged();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemSpinEdit();
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        protected override void OnPropertiesChanged()
        {
            if (num == null) return;
            var p = Properties;
            updating++;
            try
            {
                num.ReadOnly = p.ReadOnly;
                num.Increment = p.Increment;
                if (p.MaxValue > p.MinValue) { num.Minimum = p.MinValue; num.Maximum = p.MaxValue; }
                else { num.Minimum = decimal.MinValue; num.Maximum = decimal.MaxValue; }
                num.DecimalPlaces = p.IsFloatValue ? DecimalsOf(p) : 0;
            }
            finally { updating--; }
            base.OnPropertiesChanged();
        }
        static int DecimalsOf(RepositoryItemSpinEdit p)
        {
            var m = p.Mask.EditMask ?? "";
            int dot = m.IndexOf('.');
            if (dot >= 0) return m.Length - dot - 1;
            if (m.Length > 0 && (m[0] == 'd' || m[0] == 'D' || m.Trim('#', '0', ',').Length == 0)) return 0;
            if (m.Length > 1 && (m[0] == 'n' || m[0] == 'N' || m[0] == 'f' || m[0] == 'F') && int.TryParse(m.Substring(1), out int k)) return k;
            return 2;
        }
        protected override void UpdateDisplay()
        {
            if (num == null) return;
            decimal d = 0;
            if (editValue != null && !(editValue is DBNull)) try { d = Convert.ToDecimal(editValue); } catch (FormatException) { }
            d = Math.Max(num.Minimum, Math.Min(num.Maximum, d));
            if (num.Value != d) num.Value = d;
        }
        public decimal Value { get { try { return editValue == null || editValue is DBNull ? 0 : Convert.ToDecimal(editValue); } catch (FormatException) { return 0; } } set => EditValue = value; }
        public override object EditValue
        {
            get => editValue;
            set
            {
                if (value is string s) { decimal d; value = decimal.TryParse(s, out d) ? d : 0m; }
                else if (value != null && !(value is DBNull) && !(value is decimal)) try { value = Convert.ToDecimal(value); } catch (Exception) { }
                ChangeEditValue(value, true);
            }
        }
    }

    /// <summary>
    /// Adds nothing to SpinEdit in this stub, so it shows spin buttons and no calculator, unlike
    /// DevExpress, where this editor's drop-down is a calculator.
    /// </summary>
    public class CalcEdit : SpinEdit { }

    /// <summary>A multi-line text editor.</summary>
    public class MemoEdit : TextEdit
    {
        protected override TextBox CreateBox() => new TextBox { Multiline = true, ScrollBars = ScrollBars.Vertical, AcceptsReturn = true, WordWrap = true };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMemoEdit();
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
        protected override void OnPropertiesChanged()
        {
            Box.WordWrap = Properties.WordWrap;
            Box.ScrollBars = Properties.ScrollBars;
            Box.AcceptsTab = Properties.AcceptsTab;
            base.OnPropertiesChanged();
        }
        public string[] Lines { get => Box.Lines; set => EditValue = string.Join(Environment.NewLine, value); }
    }

    /// <summary>A memo shown in one line; its button opens the full text in a window.</summary>
    public class MemoExEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMemoExEdit();
        public new RepositoryItemMemoExEdit Properties => (RepositoryItemMemoExEdit)base.Properties;
        protected override void OnButtonClick(EditorButton button) => ShowPopup();
        public override void ShowPopup()
        {
            // Opens a separate modal window in this stub, unlike DevExpress, where the full text
            // appears in a drop-down popup under the editor with its own OK and Cancel buttons.
            using (var f = new Form { Text = Name, Size = new Size(400, 300), StartPosition = FormStartPosition.CenterParent })
            {
                var t = new TextBox { Multiline = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Vertical, Text = Convert.ToString(EditValue), ReadOnly = Properties.ReadOnly };
                var ok = new Button { Text = "OK", Dock = DockStyle.Bottom, DialogResult = DialogResult.OK };
                f.Controls.Add(t); f.Controls.Add(ok); f.AcceptButton = null;
                RaisePopup();
                if (f.ShowDialog(FindForm()) == DialogResult.OK && !Properties.ReadOnly) ChangeEditValue(t.Text, true);
                RaiseCloseUp(EditValue);
            }
        }
    }

    /// <summary>A check box; Checked and EditValue (ValueChecked / ValueUnchecked) follow it.</summary>
    public class CheckEdit : BaseEdit
    {
        readonly CheckBox box;
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        public CheckEdit()
        {
            box = new CheckBox { AutoSize = false, UseVisualStyleBackColor = true };
            SetInner(box);
            editValue = false;
            box.CheckedChanged += (s, e) =>
            {
                if (updating > 0) return;
                ChangeEditValue(box.Checked ? Properties.ValueChecked : Properties.ValueUnchecked, false);
            };
            OnPropertiesChanged();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckEdit();
        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;
        protected override void OnPropertiesChanged()
        {
            if (box == null) return;
            box.Text = Properties.Caption;
            box.AutoCheck = !Properties.ReadOnly;
            box.Appearance = System.Windows.Forms.Appearance.Normal;
            Properties.Appearance.ApplyTo(box);
            base.OnPropertiesChanged();
        }
        protected override void UpdateDisplay() { if (box != null) box.Checked = Properties.IsChecked(editValue); }
        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            CheckedChanged?.Invoke(this, EventArgs.Empty);
            CheckStateChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseCheckedChanged(this, EventArgs.Empty);
        }
        public bool Checked
        {
            get => Properties.IsChecked(editValue);
            set { if (value != Checked) ChangeEditValue(value ? Properties.ValueChecked : Properties.ValueUnchecked, true); }
        }
        /// <summary>
        /// Only Checked and Unchecked exist in this stub; Indeterminate counts as unchecked and is
        /// never reported, unlike DevExpress, where a check editor that allows a grayed state keeps
        /// and reports Indeterminate.
        /// </summary>
        public CheckState CheckState { get => Checked ? CheckState.Checked : CheckState.Unchecked; set => Checked = value == CheckState.Checked; }
        public override string Text { get => Properties.Caption; set => Properties.Caption = value; }
        public override object EditValue
        {
            get => editValue;
            set => ChangeEditValue(value is DBNull ? Properties.ValueUnchecked : value, true);
        }
    }

    /// <summary>
    /// Drawn as a plain check box in this stub, unlike DevExpress, which draws a sliding on/off
    /// switch.
    /// </summary>
    public class ToggleSwitch : CheckEdit { public bool IsOn { get => Checked; set => Checked = value; } }

    /// <summary>Radio buttons from Properties.Items; EditValue is the Value of the chosen item.</summary>
    public class RadioGroup : BaseEdit
    {
        readonly TableLayoutPanel panel = new TableLayoutPanel();
        public event EventHandler SelectedIndexChanged;
        public RadioGroup()
        {
            SetInner(panel);
            OnPropertiesChanged();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemRadioGroup();
        public new RepositoryItemRadioGroup Properties => (RepositoryItemRadioGroup)base.Properties;
        protected override void OnPropertiesChanged()
        {
            if (panel == null) return;
            panel.Controls.Clear();
            var items = Properties.Items;
            int cols = Properties.Columns > 0 ? Properties.Columns : Math.Max(1, items.Count);
            panel.ColumnCount = cols;
            panel.ColumnStyles.Clear();
            for (int c = 0; c < cols; c++) panel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f / cols));
            for (int i = 0; i < items.Count; i++)
            {
                var it = items[i];
                var rb = new RadioButton { Text = it.Description, Enabled = it.Enabled && !Properties.ReadOnly, AutoSize = true, Tag = i };
                rb.CheckedChanged += (s, e) => { if (updating == 0 && ((RadioButton)s).Checked) SelectedIndex = (int)((RadioButton)s).Tag; };
                panel.Controls.Add(rb);
            }
            base.OnPropertiesChanged();
        }
        protected override void UpdateDisplay()
        {
            int idx = Properties.Items.GetItemIndexByValue(editValue);
            foreach (Control c in panel.Controls) if (c is RadioButton rb) rb.Checked = (int)rb.Tag == idx;
        }
        public int SelectedIndex
        {
            get => Properties.Items.GetItemIndexByValue(editValue);
            set
            {
                if (value == SelectedIndex) return;
                ChangeEditValue(value >= 0 && value < Properties.Items.Count ? Properties.Items[value].Value : null, true);
            }
        }
        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseSelectedIndexChanged(this, EventArgs.Empty);
        }
    }

    /// <summary>An image editor on a PictureBox; EditValue / Image is the image.</summary>
    public class PictureEdit : BaseEdit
    {
        readonly PictureBox pic = new PictureBox { SizeMode = PictureBoxSizeMode.Zoom };
        public PictureEdit() { SetInner(pic); }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPictureEdit();
        public new RepositoryItemPictureEdit Properties => (RepositoryItemPictureEdit)base.Properties;
        protected override void UpdateDisplay()
        {
            if (editValue is Image img) pic.Image = img;
            else if (editValue is byte[] bytes && bytes.Length > 0) try { pic.Image = Image.FromStream(new System.IO.MemoryStream(bytes)); } catch (ArgumentException) { pic.Image = null; }
            else pic.Image = null;
        }
        public Image Image { get => pic.Image; set => EditValue = value; }
        /// <summary>
        /// Empty in this stub, unlike DevExpress, where this opens a file dialog and loads the
        /// chosen picture into the editor.
        /// </summary>
        public void LoadImage() { }
    }

    /// <summary>A progress bar; Position / EditValue is the value.</summary>
    public class ProgressBarControl : BaseEdit
    {
        readonly ProgressBar bar = new ProgressBar();
        public ProgressBarControl() { SetInner(bar); editValue = 0; OnPropertiesChanged(); }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemProgressBar();
        public new RepositoryItemProgressBar Properties => (RepositoryItemProgressBar)base.Properties;
        protected override void OnPropertiesChanged()
        {
            if (bar == null) return;
            bar.Minimum = Math.Min(Properties.Minimum, Properties.Maximum);
            bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum);
            bar.Step = Properties.Step;
            base.OnPropertiesChanged();
        }
        protected override void UpdateDisplay()
        {
            if (bar == null) return;
            int v = 0;
            try { v = editValue == null || editValue is DBNull ? 0 : Convert.ToInt32(editValue); } catch (FormatException) { }
            bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, v));
        }
        public int Position { get { try { return Convert.ToInt32(editValue ?? 0); } catch (FormatException) { return 0; } } set => EditValue = value; }
        public void PerformStep() => Position = Math.Min(Properties.Maximum, Position + Properties.Step);
        public void Increment(int value) => Position = Math.Min(Properties.Maximum, Position + value);
    }

    public class MarqueeProgressBarControl : BaseEdit
    {
        readonly ProgressBar bar = new ProgressBar { Style = ProgressBarStyle.Marquee };
        public MarqueeProgressBarControl() { SetInner(bar); }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMarqueeProgressBar();
        public new RepositoryItemMarqueeProgressBar Properties => (RepositoryItemMarqueeProgressBar)base.Properties;
    }
}
