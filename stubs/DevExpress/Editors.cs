// Stand-in for the DevExpress WinForms controls, built on System.Windows.Forms.
// DevExpress.XtraEditors: the editors sit directly on their WinForms counterparts (TextEdit on
// TextBox, CheckEdit on CheckBox, SimpleButton on Button ...), so focus, keys and validation are
// the real ones; Properties holds the editor settings and puts them on the control.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraEditors.Mask;

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default = 0, NoBorder = 1, Simple = 2, Flat = 3, HotFlat = 4, UltraFlat = 5, Style3D = 6, Office2003 = 7 }
    public enum ButtonPredefines { Glyph = 0, Ellipsis, Close, Right, Left, Up, Down, OK, Plus, Minus, Redo, Undo, SpinUp, SpinDown, SpinRight, SpinLeft, Combo, Delete, Separator, Search, Clear }
    public enum TextEditStyles { Standard = 0, HideTextEditor = 1, DisableTextEditor = 2 }
    public enum CheckStyles { Standard = 0, Radio = 1, UserDefined = 2, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16, Default = 100 }
    public enum PictureSizeMode { Clip = 0, Stretch = 1, Zoom = 2, Squeeze = 3, StretchHorizontal = 4, StretchVertical = 5 }
    public enum ShowDropDown { SingleClick = 0, DoubleClick = 1, Never = 2 }

    /// <summary>A button shown at the side of a ButtonEdit.</summary>
    public class EditorButton
    {
        internal ButtonEdit OwnerEdit;
        bool visible = true, enabled = true;
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft, HorzAlignment imageAlignment, Image image)
        {
            Kind = kind; Caption = caption; Width = width; this.enabled = enabled; this.visible = visible; IsLeft = isLeft; ImageAlignment = imageAlignment; Image = image;
        }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; } = "";
        public int Width { get; set; } = -1;
        public bool Enabled { get { return enabled; } set { enabled = value; OwnerEdit?.LayoutButtons(); } }
        public bool Visible { get { return visible; } set { visible = value; OwnerEdit?.LayoutButtons(); } }
        public bool IsLeft { get; set; }
        public HorzAlignment ImageAlignment { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
        public string ToolTip { get; set; } = "";
        public int Index { get { return OwnerEdit == null ? -1 : OwnerEdit.Properties.Buttons.IndexOf(this); } }
        public string DisplayText
        {
            get
            {
                if (!string.IsNullOrEmpty(Caption)) return Caption;
                switch (Kind)
                {
                    case ButtonPredefines.Combo: case ButtonPredefines.Down: return "\u25BC";
                    case ButtonPredefines.Close: case ButtonPredefines.Delete: case ButtonPredefines.Clear: return "\u00D7";
                    case ButtonPredefines.Plus: return "+";
                    case ButtonPredefines.Minus: return "-";
                    case ButtonPredefines.Glyph: return Image == null ? "\u2026" : "";
                    default: return "\u2026";
                }
            }
        }
    }

    /// <summary>The button an EditorButton shows at an editor's side (a code box's, a grid cell's): Mono draws no caption on a button
    /// this small (its margins leave no room), so it draws its caption (or image) itself, inside its edge, and is as wide as the two,
    /// unless the EditorButton gives a width; a small font, so that a box sized for its code keeps the room for it.</summary>
    internal sealed class EditorButtonControl : Button
    {
        /// <summary>One font for all (not one per button laid out, each left to the finalizer's GDI+ frees).</summary>
        static readonly Font SmallFont = new Font(FontFamily.GenericSansSerif, 5.5f);
        internal EditorButtonControl(EditorButton eb)
        {
            Text = eb.DisplayText; Image = eb.Image; Enabled = eb.Enabled; TabStop = false; FlatStyle = FlatStyle.Flat; Cursor = Cursors.Default; Tag = eb; Font = SmallFont;
            FlatAppearance.BorderSize = 0;
            Width = eb.Width > 0 ? eb.Width : Math.Max(Image?.Width ?? 0, TextRenderer.MeasureText(Text, SmallFont, Size.Empty, TextFormatFlags.NoPadding).Width) + 2;
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            e.Graphics.Clear(SystemColors.Control);
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            if (Image != null) e.Graphics.DrawImage(Image, (Width - Image.Width) / 2, (Height - Image.Height) / 2, Image.Width, Image.Height);
            TextRenderer.DrawText(e.Graphics, Text, Font, Rectangle.Inflate(ClientRectangle, -1, 0), Enabled ? SystemColors.ControlText : SystemColors.GrayText,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.NoPadding | TextFormatFlags.SingleLine);
        }
        /// <summary>The text of box keeps clear of width pixels at its right end (a right-aligned number ran under the buttons there):
        /// Mono's text box aligns its text to its document's right margin, which gets them.</summary>
        internal static void KeepTextClear(TextBoxBase box, int width)
        {
            const System.Reflection.BindingFlags inner = System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic;
            var doc = typeof(TextBoxBase).GetField("document", inner)?.GetValue(box);
            var margin = doc?.GetType().GetField("right_margin", inner);
            if (margin == null) return;
            doc.GetType().GetMethod("UpdateMargins", inner)?.Invoke(doc, null);
            margin.SetValue(doc, (int)margin.GetValue(doc) + width);
            typeof(TextBoxBase).GetMethod("CalculateDocument", inner)?.Invoke(box, null);
        }
    }

    public class EditorButtonCollection : CollectionBase
    {
        internal RepositoryItemButtonEdit Owner;
        public EditorButton this[int index] { get { return (EditorButton)List[index]; } }
        public int Add(EditorButton button) { return List.Add(button); }
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) List.Add(b); }
        public int IndexOf(EditorButton button) { return List.IndexOf(button); }
        public void Insert(int index, EditorButton button) { List.Insert(index, button); }
        public void Remove(EditorButton button) { List.Remove(button); }
        protected override void OnInsertComplete(int index, object value) { Owner?.ButtonsChanged(); }
        protected override void OnRemoveComplete(int index, object value) { Owner?.ButtonsChanged(); }
        protected override void OnClearComplete() { Owner?.ButtonsChanged(); }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; private set; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class ChangingEventArgs : CancelEventArgs
    {
        public ChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; private set; }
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
        public CustomDisplayTextEventArgs(object value, string displayText) { Value = value; DisplayText = displayText; }
        public object Value { get; private set; }
        public string DisplayText { get; set; }
    }
    public delegate void CustomDisplayTextEventHandler(object sender, CustomDisplayTextEventArgs e);

    public class ComboBoxItemCollection : CollectionBase
    {
        internal RepositoryItemComboBox Owner;
        public object this[int index] { get { return List[index]; } set { List[index] = value; } }
        public int Add(object item) { return List.Add(item); }
        public void AddRange(object[] items) { foreach (var i in items) List.Add(i); }
        public void AddRange(ICollection items) { foreach (var i in items) List.Add(i); }
        public int IndexOf(object item) { return List.IndexOf(item); }
        public bool Contains(object item) { return List.Contains(item); }
        public void Insert(int index, object item) { List.Insert(index, item); }
        public void Remove(object item) { List.Remove(item); }
        public void BeginUpdate() { }
        public void EndUpdate() { Owner?.ItemsChanged(); }
        protected override void OnInsertComplete(int index, object value) { Owner?.ItemsChanged(); }
        protected override void OnRemoveComplete(int index, object value) { Owner?.ItemsChanged(); }
        protected override void OnClearComplete() { Owner?.ItemsChanged(); }
    }

    public class RadioGroupItem
    {
        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; set; }
        public string Description { get; set; } = "";
        public bool Enabled { get; set; } = true;
        public override string ToString() { return Description; }
    }
    public class RadioGroupItemCollection : CollectionBase
    {
        internal RadioGroup Owner;
        public RadioGroupItem this[int index] { get { return (RadioGroupItem)List[index]; } }
        public int Add(RadioGroupItem item) { return List.Add(item); }
        public void AddRange(RadioGroupItem[] items) { foreach (var i in items) List.Add(i); }
        public int GetItemIndexByValue(object value) { for (int i = 0; i < Count; i++) if (Equals(this[i].Value, value)) return i; return -1; }
        protected override void OnInsertComplete(int index, object value) { Owner?.ItemsChanged(); }
        protected override void OnRemoveComplete(int index, object value) { Owner?.ItemsChanged(); }
        protected override void OnClearComplete() { Owner?.ItemsChanged(); }
    }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None = 0, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }
    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
        public bool SaveLiteral { get; set; } = true;
        public bool IgnoreMaskBlank { get; set; } = true;
        public bool BeepOnError { get; set; }
        public char PlaceHolder { get; set; } = '_';
        public bool ShowPlaceHolders { get; set; } = true;
        public System.Globalization.CultureInfo Culture { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>Settings of an editor (its Properties), or of a grid column's in-cell editor.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        internal Control OwnerControl;
        bool readOnly, autoHeight = true;
        BorderStyles borderStyle;
        public RepositoryItem()
        {
            Appearance = new AppearanceObject(); Appearance.ChangedInternal += (s, e) => OnAppearanceChanged();
            AppearanceDisabled = new AppearanceObject(); AppearanceFocused = new AppearanceObject(); AppearanceReadOnly = new AppearanceObject();
            DisplayFormat = new FormatInfo(); EditFormat = new FormatInfo();
        }
        public string Name { get; set; } = "";
        public AppearanceObject Appearance { get; private set; }
        public AppearanceObject AppearanceDisabled { get; private set; }
        public AppearanceObject AppearanceFocused { get; private set; }
        public AppearanceObject AppearanceReadOnly { get; private set; }
        public FormatInfo DisplayFormat { get; private set; }
        public FormatInfo EditFormat { get; private set; }
        public bool AutoHeight { get { return autoHeight; } set { autoHeight = value; } }
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; OnReadOnlyChanged(); } }
        public bool AllowFocused { get; set; } = true;
        public BorderStyles BorderStyle { get { return borderStyle; } set { borderStyle = value; OnBorderStyleChanged(); } }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public object Tag { get; set; }
        public string NullText { get; set; } = "";
        public DefaultBoolean AllowHtmlDraw { get; set; } = DefaultBoolean.Default;
        public virtual string EditorTypeName { get { return "BaseEdit"; } }
        public Control OwnerEdit { get { return OwnerControl; } }

        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event CustomDisplayTextEventHandler CustomDisplayText;
        internal void RaiseEditValueChanged(object sender) { EditValueChanged?.Invoke(sender, EventArgs.Empty); }
        internal bool RaiseEditValueChanging(object sender, object oldValue, object newValue)
        {
            if (EditValueChanging == null) return true;
            var e = new ChangingEventArgs(oldValue, newValue); EditValueChanging(sender, e); return !e.Cancel;
        }

        public virtual string GetDisplayText(object value)
        {
            string s = DisplayFormat.GetDisplayText(value);
            if (CustomDisplayText != null) { var e = new CustomDisplayTextEventArgs(value, s); CustomDisplayText(this, e); s = e.DisplayText; }
            return s;
        }

        protected virtual void OnAppearanceChanged()
        {
            if (OwnerControl == null) return;
            Appearance.ApplyTo(OwnerControl);
            if (OwnerControl is TextBox tb && Appearance.Options.UseTextOptions)
                tb.TextAlign = Appearance.TextOptions.HAlignment == HorzAlignment.Far ? HorizontalAlignment.Right : Appearance.TextOptions.HAlignment == HorzAlignment.Center ? HorizontalAlignment.Center : HorizontalAlignment.Left;
        }
        protected virtual void OnReadOnlyChanged() { if (OwnerControl is TextBoxBase tb) tb.ReadOnly = readOnly; }
        protected virtual void OnBorderStyleChanged()
        {
            if (OwnerControl is TextBox tb) tb.BorderStyle = borderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : borderStyle == BorderStyles.Simple || borderStyle == BorderStyles.Flat || borderStyle == BorderStyles.HotFlat || borderStyle == BorderStyles.UltraFlat ? System.Windows.Forms.BorderStyle.FixedSingle : System.Windows.Forms.BorderStyle.Fixed3D;
        }
        internal void Attach(Control owner) { OwnerControl = owner; OnAppearanceChanged(); OnReadOnlyChanged(); }

        int initCount;
        /// <summary>Between BeginInit and EndInit (the designer setting it up): the editor raises no change events.</summary>
        internal bool IsLoading => initCount > 0;
        public virtual void BeginInit() { initCount++; }
        public virtual void EndInit() { if (initCount > 0) initCount--; if (OwnerControl != null) OnAppearanceChanged(); }
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
        public virtual void Assign(RepositoryItem item)
        {
            if (item == null) return;
            Appearance.Assign(item.Appearance); readOnly = item.readOnly; autoHeight = item.autoHeight; borderStyle = item.borderStyle;
            DisplayFormat.FormatType = item.DisplayFormat.FormatType; DisplayFormat.FormatString = item.DisplayFormat.FormatString;
            EditFormat.FormatType = item.EditFormat.FormatType; EditFormat.FormatString = item.EditFormat.FormatString;
        }
        public RepositoryItem Clone() { var r = (RepositoryItem)Activator.CreateInstance(GetType()); r.Assign(this); return r; }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        int maxLength; char passwordChar; CharacterCasing casing;
        public int MaxLength { get { return maxLength; } set { maxLength = value; if (OwnerControl is TextBox tb) tb.MaxLength = value <= 0 ? 32767 : value; } }
        public char PasswordChar { get { return passwordChar; } set { passwordChar = value; if (OwnerControl is TextBox tb) tb.PasswordChar = value; } }
        public CharacterCasing CharacterCasing { get { return casing; } set { casing = value; if (OwnerControl is TextBox tb) tb.CharacterCasing = value; } }
        public MaskProperties Mask { get; } = new MaskProperties();
        public bool HideSelection { get; set; } = true;
        public bool UseSystemPasswordChar { get; set; }
        public bool ValidateOnEnterKey { get; set; }
        public override string EditorTypeName { get { return "TextEdit"; } }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemTextEdit t) { maxLength = t.maxLength; passwordChar = t.passwordChar; casing = t.casing; Mask.MaskType = t.Mask.MaskType; Mask.EditMask = t.Mask.EditMask; }
        }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        TextEditStyles textEditStyle;
        public RepositoryItemButtonEdit() { Buttons = new EditorButtonCollection { Owner = this }; }
        public EditorButtonCollection Buttons { get; private set; }
        public TextEditStyles TextEditStyle { get { return textEditStyle; } set { textEditStyle = value; if (OwnerControl is TextBox tb) tb.ReadOnly = ReadOnly || value != TextEditStyles.Standard; } }
        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;
        internal void RaiseButtonClick(object sender, EditorButton b) { ButtonPressed?.Invoke(sender, new ButtonPressedEventArgs(b)); ButtonClick?.Invoke(sender, new ButtonPressedEventArgs(b)); }
        internal void ButtonsChanged() { (OwnerControl as ButtonEdit)?.LayoutButtons(); }
        public override string EditorTypeName { get { return "ButtonEdit"; } }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemButtonEdit b) { textEditStyle = b.textEditStyle; Buttons.Clear(); foreach (EditorButton eb in b.Buttons) Buttons.Add(new EditorButton(eb.Kind, eb.Caption, eb.Width, eb.Enabled, eb.Visible, eb.IsLeft, eb.ImageAlignment, eb.Image)); }
        }
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public RepositoryItemComboBox() { Items = new ComboBoxItemCollection { Owner = this }; }
        public ComboBoxItemCollection Items { get; private set; }
        public int DropDownRows { get; set; } = 7;
        public AppearanceObject AppearanceDropDown { get; } = new AppearanceObject();
        public ShowDropDown ShowDropDown { get; set; }
        public bool ImmediatePopup { get; set; }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        internal void RaiseSelectedIndexChanged(object sender) { SelectedIndexChanged?.Invoke(sender, EventArgs.Empty); SelectedValueChanged?.Invoke(sender, EventArgs.Empty); }
        internal void ItemsChanged() { (OwnerControl as ComboBoxEdit)?.OnItemsChanged(); }
        public override string EditorTypeName { get { return "ComboBoxEdit"; } }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemComboBox c) { Items.Clear(); foreach (var i in c.Items) Items.Add(i); DropDownRows = c.DropDownRows; }
        }
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public bool WordWrap { get; set; } = true;
        public ScrollBars ScrollBars { get; set; } = ScrollBars.Vertical;
        public bool AcceptsReturn { get; set; } = true;
        public bool AcceptsTab { get; set; }
        public int LinesCount { get; set; }
        public override string EditorTypeName { get { return "MemoEdit"; } }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        string caption = "";
        object valueChecked = true, valueUnchecked = false, valueGrayed = null;
        public RepositoryItemCheckEdit() { ImageOptions = new CheckImageOptions(); }
        public string Caption { get { return caption; } set { caption = value ?? ""; if (OwnerControl is CheckBox c) c.Text = caption; } }
        public CheckStyles CheckStyle { get; set; }
        public object ValueChecked { get { return valueChecked; } set { valueChecked = value; } }
        public object ValueUnchecked { get { return valueUnchecked; } set { valueUnchecked = value; } }
        public object ValueGrayed { get { return valueGrayed; } set { valueGrayed = value; } }
        public bool AllowGrayed { get; set; }
        public int RadioGroupIndex { get; set; } = -1;
        public HorzAlignment GlyphAlignment { get; set; }
        public Image PictureChecked { get; set; }
        public Image PictureUnchecked { get; set; }
        public CheckImageOptions ImageOptions { get; private set; }
        public bool FullFocusRect { get; set; }
        public override string EditorTypeName { get { return "CheckEdit"; } }
        public event EventHandler CheckedChanged;
        internal void RaiseCheckedChanged(object sender) { CheckedChanged?.Invoke(sender, EventArgs.Empty); }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemCheckEdit c) { caption = c.caption; valueChecked = c.valueChecked; valueUnchecked = c.valueUnchecked; valueGrayed = c.valueGrayed; CheckStyle = c.CheckStyle; }
        }
        /// <summary>True when value stands for the checked state (compared as text, so "S" matches "S").</summary>
        public bool IsChecked(object value) { return ValuesEqual(value, valueChecked); }
        internal static bool ValuesEqual(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            if (a.Equals(b)) return true;
            return string.Equals(Convert.ToString(a, System.Globalization.CultureInfo.InvariantCulture), Convert.ToString(b, System.Globalization.CultureInfo.InvariantCulture), StringComparison.OrdinalIgnoreCase);
        }
    }
    public class CheckImageOptions
    {
        public Image ImageChecked { get; set; }
        public Image ImageUnchecked { get; set; }
        public Image ImageGrayed { get; set; }
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        PictureSizeMode sizeMode;
        public PictureSizeMode SizeMode
        {
            get { return sizeMode; }
            set
            {
                sizeMode = value;
                if (OwnerControl is PictureBox p) p.SizeMode = value == PictureSizeMode.Stretch ? PictureBoxSizeMode.StretchImage : value == PictureSizeMode.Zoom || value == PictureSizeMode.Squeeze ? PictureBoxSizeMode.Zoom : PictureBoxSizeMode.Normal;
            }
        }
        public bool ShowMenu { get; set; } = true;
        public ContentAlignment PictureAlignment { get; set; } = ContentAlignment.MiddleCenter;
        public override string EditorTypeName { get { return "PictureEdit"; } }
    }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit { public override string EditorTypeName { get { return "DateEdit"; } } }
    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        public decimal MinValue { get; set; }
        public decimal MaxValue { get; set; }
        public decimal Increment { get; set; } = 1;
        public bool IsFloatValue { get; set; } = true;
    }

    /// <summary>A lookup editor: shows DisplayMember, stores ValueMember, from DataSource.</summary>
    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        public object DataSource { get; set; }
        public string DisplayMember { get; set; } = "";
        public string ValueMember { get; set; } = "";
        public int DropDownRows { get; set; } = 7;
        public override string EditorTypeName { get { return "LookUpEdit"; } }
    }

    public class RepositoryItemCollection : CollectionBase
    {
        public RepositoryItem this[int index] { get { return (RepositoryItem)List[index]; } }
        public int Add(RepositoryItem item) { return List.Add(item); }
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) List.Add(i); }
        public bool Contains(RepositoryItem item) { return List.Contains(item); }
        public void Remove(RepositoryItem item) { List.Remove(item); }
    }
}

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default = 0, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight }
    public enum LabelAutoSizeMode { Default = 0, None, Horizontal, Vertical }

    /// <summary>Text editor on a TextBox. EditValue is the value, Text the shown text.</summary>
    public partial class TextEdit : TextBox, ISupportInitialize
    {
        protected RepositoryItem fProperties;
        object editValue;
        bool settingText, validating;
        public TextEdit()
        {
            fProperties = CreateRepositoryItem();
            fProperties.Attach(this);
        }
        protected virtual RepositoryItem CreateRepositoryItem() { return new RepositoryItemTextEdit(); }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemTextEdit Properties { get { return (RepositoryItemTextEdit)fProperties; } }
        public virtual string EditorTypeName { get { return fProperties.EditorTypeName; } }
        public object OldEditValue { get; private set; }
        public bool IsModified { get; set; }
        public string ErrorText { get; set; } = "";
        public string ToolTip { get; set; } = "";
        public object Tag2 { get; set; }
        public bool EnterMoveNextControl { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        /// <summary>Raised when the user first changes the value (IsModified turns on).</summary>
        public event EventHandler Modified;

        /// <summary>A value put here (by code or a binding, the box focused or not) is the OldEditValue, as the library does.</summary>
        public virtual object EditValue
        {
            get { return editValue; }
            set
            {
                if (Equals(editValue, value) && !(value == null && !string.IsNullOrEmpty(base.Text))) return;
                var e = new ChangingEventArgs(editValue, value);
                EditValueChanging?.Invoke(this, e);
                if (e.Cancel) return;
                if (!fProperties.RaiseEditValueChanging(this, editValue, value)) return;
                editValue = value;
                if (!validating) OldEditValue = value;
                settingText = true;
                try { base.Text = FormatEditValue(value); } finally { settingText = false; }
                OnEditValueChanged();
            }
        }
        /// <summary>The text shown for a value: the Properties' display format, or its plain text.</summary>
        protected virtual string FormatEditValue(object value) { return fProperties.GetDisplayText(value); }
        /// <summary>The value that typed text stands for.</summary>
        protected virtual object ParseEditText(string text) { return text; }
        protected virtual void OnEditValueChanged()
        {
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            fProperties.RaiseEditValueChanged(this);
        }
        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            // Mono repaints a changed right-aligned line short by as much as it starts left of the box: a text wider than the box
            // kept its last places as drawn before (8123 typed showed 8122)
            Invalidate();
            if (settingText) return;
            editValue = ParseEditText(base.Text);
            bool first = !IsModified;
            IsModified = true;
            if (first && Focused) Modified?.Invoke(this, EventArgs.Empty);
            OnEditValueChanged();
        }
        /// <summary>Text set while the user types (a TextChanged handler upper-casing it) leaves the caret at the end; set by code outside the box, it is the OldEditValue.</summary>
        public override string Text
        {
            get { return base.Text; }
            set { bool typing = SelectionLength == 0 && SelectionStart > 0 && SelectionStart == TextLength; base.Text = value; if (typing) SelectionStart = TextLength; if (!Focused && !validating) OldEditValue = editValue; }
        }
        /// <summary>The value validated (or put back by the Validated handlers) is the one OldEditValue gives until the next: while they run it stays the value before.</summary>
        protected override void OnValidated(EventArgs e)
        {
            validating = true;
            try { base.OnValidated(e); } finally { validating = false; }
            OldEditValue = editValue;
        }
        public bool DoValidate() { var e = new CancelEventArgs(); OnValidating(e); if (!e.Cancel) OnValidated(EventArgs.Empty); return !e.Cancel; }
        public void Reset() { EditValue = null; }
        public void SendKey(Keys key) { }
        public bool ContainsFocus2 { get { return Focused; } }
        public virtual void BeginInit() { fProperties.BeginInit(); }
        public virtual void EndInit() { fProperties.EndInit(); }
        public void SelectAll2() { SelectAll(); }
        /// <summary>A box disabled while it has the focus passes it to the next control, as on Windows: Mono left it there, taking keys.</summary>
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); if (!Enabled && Focused) Parent?.SelectNextControl(this, true, true, true, true); }
    }

    /// <summary>A text editor with buttons at its side (the NTS text boxes show their zoom button here).</summary>
    public class ButtonEdit : TextEdit
    {
        readonly List<Button> buttonControls = new List<Button>();
        public ButtonEdit() { Properties.Buttons.Owner = Properties; }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemButtonEdit(); }
        public new RepositoryItemButtonEdit Properties { get { return (RepositoryItemButtonEdit)fProperties; } }
        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;

        /// <summary>Shows one small button per visible EditorButton at the right end of the box.</summary>
        internal protected virtual void LayoutButtons()
        {
            foreach (var b in buttonControls) { b.Parent?.Controls.Remove(b); b.Dispose(); }
            buttonControls.Clear();
            foreach (EditorButton eb in Properties.Buttons)
            {
                eb.OwnerEdit = this;
                if (!eb.Visible || !ShowButton(eb)) continue;
                var b = new EditorButtonControl(eb);
                b.Click += (s, e) => { PerformButtonClick((EditorButton)((Button)s).Tag); };
                buttonControls.Add(b);
            }
            textClearOf = -1;
            PlaceButtons();
        }
        /// <summary>Under Mono a button inside the text box is never drawn: the buttons stand in the box's parent and follow its place,
        /// size, visibility and parent. Where the parent has the room free they stand beside the box's right end, and the box's text keeps
        /// its whole width (a code box the designer sized for its code and one button showed a piece of the code beside the two); else
        /// in front of the box's end, its border included (a combo's drop button always), the text kept clear of them.</summary>
        void PlaceButtons()
        {
            int border = (Height - ClientSize.Height) / 2, left = Left + border, right = Right, width = 0;
            foreach (var b in buttonControls) if (!((EditorButton)b.Tag).IsLeft) width += b.Width;
            var strip = new Rectangle(Right, Top, width, Height);
            bool beside = width > 0 && !(this is ComboBoxEdit) && Parent != null && Parent.ClientRectangle.Contains(strip);
            if (beside) foreach (Control c in Parent.Controls) if (c != this && !(c.Tag is EditorButton) && c.Bounds.IntersectsWith(strip)) beside = false;
            if (beside) right = strip.Right;
            foreach (var b in buttonControls)
            {
                if (b.Parent != Parent) { b.Parent?.Controls.Remove(b); Parent?.Controls.Add(b); }
                bool isLeft = ((EditorButton)b.Tag).IsLeft;
                b.SetBounds(isLeft ? left : right - b.Width, isLeft ? Top + border : Top, b.Width, isLeft ? ClientSize.Height : Height);
                if (isLeft) left += b.Width; else right -= b.Width;
                b.Visible = shown;
                b.Enabled = ((EditorButton)b.Tag).Enabled && Enabled;
                b.BringToFront();
            }
            width = beside ? 0 : Math.Max(0, width - 2 * border + 1); // the text and its caret end left of the buttons
            if (width != textClearOf) { textClearOf = width; EditorButtonControl.KeepTextClear(this, width); }
        }
        /// <summary>The width of the buttons the text keeps clear of.</summary>
        int textClearOf = -1;
        bool shown = true;
        protected override void SetVisibleCore(bool value) { shown = value; base.SetVisibleCore(value); PlaceButtons(); }
        protected override void OnLocationChanged(EventArgs e) { base.OnLocationChanged(e); PlaceButtons(); }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); PlaceButtons(); }
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); PlaceButtons(); }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); PlaceButtons(); }
        protected override void Dispose(bool disposing) { if (disposing) foreach (var b in buttonControls) b.Parent?.Controls.Remove(b); base.Dispose(disposing); }
        /// <summary>Whether a button is drawn; the NTS boxes show theirs only when a zoom is set.</summary>
        protected virtual bool ShowButton(EditorButton button) { return true; }
        public void PerformButtonClick(EditorButton button)
        {
            if (!Focused) Focus();
            OnClickButton(button);
        }
        protected virtual void OnClickButton(EditorButton button)
        {
            ButtonPressed?.Invoke(this, new ButtonPressedEventArgs(button));
            ButtonClick?.Invoke(this, new ButtonPressedEventArgs(button));
            Properties.RaiseButtonClick(this, button);
        }
        public override void EndInit() { base.EndInit(); LayoutButtons(); }
        protected override void OnCreateControl() { base.OnCreateControl(); LayoutButtons(); }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { Multiline = true; AcceptsReturn = true; ScrollBars = ScrollBars.Vertical; WordWrap = true; }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemMemoEdit(); }
        public new RepositoryItemMemoEdit Properties { get { return (RepositoryItemMemoEdit)fProperties; } }
    }

    /// <summary>A combo on a ButtonEdit: the combo button (or Alt+Down, F4) drops down Properties.Items;
    /// picking one sets EditValue to the item. With TextEditStyle DisableTextEditor the text can't be typed.</summary>
    public class ComboBoxEdit : ButtonEdit
    {
        ToolStripDropDown popup;
        ListBox list;
        int selectedIndex = -1;
        public ComboBoxEdit() { }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemComboBox(); }
        public new RepositoryItemComboBox Properties { get { return (RepositoryItemComboBox)fProperties; } }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        public event CancelEventHandler QueryPopUp;
        /// <summary>Lets the caller draw the items of the drop-down list.</summary>
        public event ListBoxDrawItemEventHandler DrawItem;
        public event EventHandler Popup;
        public event EventHandler Closed;

        protected override bool ShowButton(EditorButton button) { return true; }
        internal void OnItemsChanged()
        {
            if (selectedIndex >= Properties.Items.Count) SelectedIndex = -1;
            if (Properties.Buttons.Count == 0) Properties.Buttons.Add(new EditorButton(ButtonPredefines.Combo));
        }
        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                if (value < -1 || value >= Properties.Items.Count) value = -1;
                if (value == selectedIndex && (value < 0 || Equals(EditValue, Properties.Items[value]))) return;
                selectedIndex = value;
                base.EditValue = value < 0 ? null : Properties.Items[value];
                OnSelectedIndexChanged();
            }
        }
        public object SelectedItem
        {
            get { return selectedIndex < 0 ? null : Properties.Items[selectedIndex]; }
            set { SelectedIndex = Properties.Items.IndexOf(value); }
        }
        protected virtual void OnSelectedIndexChanged()
        {
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            SelectedValueChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseSelectedIndexChanged(this);
        }
        public override object EditValue
        {
            get { return base.EditValue; }
            set
            {
                int idx = IndexOfValue(value);
                if (idx != selectedIndex) { selectedIndex = idx; base.EditValue = value; OnSelectedIndexChanged(); }
                else base.EditValue = value;
            }
        }
        protected virtual int IndexOfValue(object value)
        {
            for (int i = 0; i < Properties.Items.Count; i++) if (RepositoryItemCheckEdit_Equal(Properties.Items[i], value)) return i;
            return -1;
        }
        static bool RepositoryItemCheckEdit_Equal(object a, object b) { return Equals(a, b) || (a != null && b != null && a.ToString() == b.ToString()); }
        protected override object ParseEditText(string text)
        {
            for (int i = 0; i < Properties.Items.Count; i++) if (Convert.ToString(Properties.Items[i]) == text) { selectedIndex = i; return Properties.Items[i]; }
            selectedIndex = -1;
            return text;
        }
        protected override void OnClickButton(EditorButton button)
        {
            base.OnClickButton(button);
            if (button.Kind == ButtonPredefines.Combo || button.Kind == ButtonPredefines.Down) ShowPopup();
        }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            if ((e.Alt && e.KeyCode == Keys.Down) || e.KeyCode == Keys.F4) { ShowPopup(); e.Handled = true; }
            else if (!IsPopupOpen && e.KeyCode == Keys.Down && selectedIndex < Properties.Items.Count - 1) { SelectedIndex = selectedIndex + 1; e.Handled = true; }
            else if (!IsPopupOpen && e.KeyCode == Keys.Up && selectedIndex > 0) { SelectedIndex = selectedIndex - 1; e.Handled = true; }
        }
        public bool IsPopupOpen { get { return popup != null && popup.Visible; } }
        public void ShowPopup()
        {
            if (Properties.ReadOnly || !Enabled) return;
            var q = new CancelEventArgs(); QueryPopUp?.Invoke(this, q); if (q.Cancel) return;
            if (popup == null)
            {
                list = new ListBox { BorderStyle = System.Windows.Forms.BorderStyle.None, IntegralHeight = false };
                list.Click += (s, e) => { PickFromList(); };
                list.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) { PickFromList(); e.Handled = true; } else if (e.KeyCode == Keys.Escape) ClosePopup(); };
                var host = new ToolStripControlHost(list) { Padding = Padding.Empty, Margin = Padding.Empty, AutoSize = false };
                popup = new ToolStripDropDown { Padding = Padding.Empty, AutoSize = false };
                popup.Items.Add(host);
                popup.Closed += (s, e) => Closed?.Invoke(this, EventArgs.Empty);
            }
            list.Items.Clear();
            foreach (var i in Properties.Items) list.Items.Add(i);
            if (DrawItem != null && list.DrawMode == DrawMode.Normal)
            {
                list.DrawMode = DrawMode.OwnerDrawFixed;
                list.DrawItem += (s, e) =>
                {
                    if (e.Index < 0) return;
                    var a = new ListBoxDrawItemEventArgs(e, list.Items[e.Index]);
                    DrawItem?.Invoke(this, a);
                    if (a.Handled) return;
                    e.DrawBackground();
                    using (var b = new SolidBrush(a.Appearance.ForeColor.IsEmpty ? e.ForeColor : a.Appearance.ForeColor))
                        e.Graphics.DrawString(Convert.ToString(list.Items[e.Index]), a.Appearance.Font ?? e.Font, b, e.Bounds);
                    e.DrawFocusRectangle();
                };
            }
            list.SelectedIndex = selectedIndex;
            int rows = Math.Max(1, Math.Min(Properties.DropDownRows, Math.Max(1, Properties.Items.Count)));
            var size = new Size(Math.Max(Width, 60), rows * list.ItemHeight + 4);
            list.Size = size; popup.Items[0].Size = size; popup.Size = size;
            popup.Show(this, new Point(0, Height));
            // shown, the list's items take their font's height (Mono's list gave a lower one before): its size is made from it
            if (rows * list.ItemHeight + 4 != size.Height)
            {
                size = new Size(size.Width, rows * list.ItemHeight + 4);
                list.Size = size; popup.Items[0].Size = size; popup.Size = size;
            }
            list.Focus();
            Popup?.Invoke(this, EventArgs.Empty);
        }
        void PickFromList()
        {
            int i = list.SelectedIndex;
            ClosePopup();
            if (i >= 0) { SelectedIndex = i; IsModified = true; }
            Focus();
        }
        public void ClosePopup() { popup?.Close(); }
        protected override void Dispose(bool disposing) { if (disposing) popup?.Dispose(); base.Dispose(disposing); }
    }

    /// <summary>Check box. EditValue is ValueChecked / ValueUnchecked of its Properties.</summary>
    public class CheckEdit : CheckBox, ISupportInitialize
    {
        readonly RepositoryItemCheckEdit properties = new RepositoryItemCheckEdit();
        public CheckEdit() { properties.Attach(this); }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemCheckEdit Properties { get { return properties; } }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public string ToolTip { get; set; } = "";
        public object OldEditValue { get; private set; }
        public bool IsModified { get; set; }
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public virtual object EditValue
        {
            get { return CheckState == CheckState.Indeterminate ? properties.ValueGrayed : Checked ? properties.ValueChecked : properties.ValueUnchecked; }
            set
            {
                if (properties.AllowGrayed && RepositoryItemCheckEdit.ValuesEqual(value, properties.ValueGrayed) && !RepositoryItemCheckEdit.ValuesEqual(value, properties.ValueUnchecked)) CheckState = CheckState.Indeterminate;
                else Checked = properties.IsChecked(value);
            }
        }
        protected override void OnCheckedChanged(EventArgs e)
        {
            if (properties.IsLoading) return;
            var before = Checked ? properties.ValueUnchecked : properties.ValueChecked;
            OldEditValue = before;
            base.OnCheckedChanged(e);
            properties.RaiseCheckedChanged(this);
            IsModified = true;
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            properties.RaiseEditValueChanged(this);
        }
        protected override void OnClick(EventArgs e)
        {
            if (properties.ReadOnly) return;
            if (properties.CheckStyle == CheckStyles.Radio && Checked) { base.OnClick(e); return; }
            var next = Checked ? properties.ValueUnchecked : properties.ValueChecked;
            var ce = new ChangingEventArgs(EditValue, next);
            EditValueChanging?.Invoke(this, ce);
            if (ce.Cancel) return;
            base.OnClick(e);
        }
        public bool DoValidate() { var e = new CancelEventArgs(); OnValidating(e); if (!e.Cancel) OnValidated(EventArgs.Empty); return !e.Cancel; }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    /// <summary>Label with a DevExpress appearance.</summary>
    public class LabelControl : Label
    {
        public LabelControl() { Appearance.ChangedInternal += (s, e) => ApplyAppearance(); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public LabelAutoSizeMode AutoSizeMode { get; set; }
        public bool LineVisible { get; set; }
        public ImageLocation ImageAlignToText { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public string ToolTip { get; set; } = "";
        void ApplyAppearance()
        {
            Appearance.ApplyTo(this);
            if (Appearance.Options.UseTextOptions) TextAlign = Appearance.TextOptions.ToContentAlignment();
        }
        /// <summary>
        /// Mono's Label draws no line its height can't hold whole (its format has LineLimit), so a label as tall as
        /// its font (13 pixels at 8.25 pt, as the designers make them) showed nothing; DevExpress draws the text,
        /// cut at the label's edge: so does this, when Mono has drawn none of it.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (string.IsNullOrEmpty(Text)) return;
            int nChars, nLines;
            using (var sfMono = new StringFormat(StringFormatFlags.LineLimit))
                e.Graphics.MeasureString(Text, Font, ClientSize, sfMono, out nChars, out nLines);
            if (nLines > 0) return;
            int h = (int)TextAlign, v = h >= 0x100 ? 2 : h >= 0x10 ? 1 : 0;
            h = h >> (4 * v);
            using (var sf = new StringFormat { Alignment = h == 1 ? StringAlignment.Near : h == 2 ? StringAlignment.Center : StringAlignment.Far, LineAlignment = (StringAlignment)v, HotkeyPrefix = UseMnemonic ? System.Drawing.Text.HotkeyPrefix.Show : System.Drawing.Text.HotkeyPrefix.None })
            using (var br = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
                e.Graphics.DrawString(Text, Font, br, ClientRectangle, sf);
        }
    }

    /// <summary>Push button with a DevExpress appearance; ImageAlignment places its image.</summary>
    public partial class SimpleButton : Button
    {
        HorzAlignment imageAlignment;
        ImageLocation imageLocation;
        /// <summary>Mono draws only the lines of a caption its text area (4 pixels in from the edge) holds whole: none on the designers'
        /// buttons 20 or 21 pixels high, the first of two on a 30 pixel one. DevExpress draws the caption, cut at the edge: so does this.</summary>
        public SimpleButton()
        {
            Appearance.ChangedInternal += (s, e) => Appearance.ApplyTo(this);
            textFlags?.SetValue(this, (TextFormatFlags)textFlags.GetValue(this) & ~TextFormatFlags.TextBoxControl);
        }
        static readonly System.Reflection.FieldInfo textFlags = typeof(ButtonBase).GetField("text_format_flags", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic);
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public bool AllowFocus { get { return GetStyle(ControlStyles.Selectable); } set { SetStyle(ControlStyles.Selectable, value); TabStop = value; } }
        public BorderStyles ButtonStyle { get; set; }
        public string ToolTip { get; set; } = "";
        public HorzAlignment ImageAlignment
        {
            get { return imageAlignment; }
            set
            {
                imageAlignment = value;
                ImageAlign = value == HorzAlignment.Near ? ContentAlignment.MiddleLeft : value == HorzAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleCenter;
                TextImageRelation = value == HorzAlignment.Near ? TextImageRelation.ImageBeforeText : value == HorzAlignment.Far ? TextImageRelation.TextBeforeImage : TextImageRelation.Overlay;
            }
        }
        public ImageLocation ImageLocation
        {
            get { return imageLocation; }
            set
            {
                imageLocation = value;
                if (value == ImageLocation.TopCenter) TextImageRelation = TextImageRelation.ImageAboveText;
                else if (value == ImageLocation.MiddleLeft) TextImageRelation = TextImageRelation.ImageBeforeText;
                else if (value == ImageLocation.MiddleRight) TextImageRelation = TextImageRelation.TextBeforeImage;
            }
        }
        public SimpleButtonImageOptions ImageOptions { get; } = new SimpleButtonImageOptions();
        /// <summary>A caption wider than a button whose text area holds one line stays on that line (wrapped, it showed half of each).</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            var f = (TextFormatFlags)textFlags.GetValue(this);
            textFlags.SetValue(this, ClientSize.Height - 8 < 2 * Font.Height ? f | TextFormatFlags.SingleLine : f & ~TextFormatFlags.SingleLine);
            base.OnPaint(e);
        }
    }
    public class SimpleButtonImageOptions
    {
        public Image Image { get; set; }
        public ImageLocation Location { get; set; }
        public int ImageIndex { get; set; } = -1;
        public ImageList ImageList { get; set; }
    }

    /// <summary>A panel with a DevExpress appearance and border.</summary>
    public class PanelControl : Panel, ISupportInitialize
    {
        BorderStyles borderStyle;
        public PanelControl() { Appearance.ChangedInternal += (s, e) => Appearance.ApplyTo(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public new BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : value == BorderStyles.Style3D ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        public Image ContentImage { get; set; }
        public ContentAlignment ContentImageAlignment { get; set; }
        public bool FreeLayout { get; set; }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    /// <summary>A group box with a caption.</summary>
    public class GroupControl : GroupBox, ISupportInitialize
    {
        bool showCaption = true;
        string caption = "";
        BorderStyles borderStyle;
        public GroupControl()
        {
            Appearance.ChangedInternal += (s, e) => Appearance.ApplyTo(this);
            AppearanceCaption.ChangedInternal += (s, e) => Invalidate();
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public BorderStyles BorderStyle { get { return borderStyle; } set { borderStyle = value; Invalidate(); } }
        public bool ShowCaption { get { return showCaption; } set { showCaption = value; base.Text = value ? caption : ""; } }
        public override string Text { get { return caption; } set { caption = value ?? ""; base.Text = showCaption ? caption : ""; } }
        public Locations CaptionLocation { get; set; }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }
    public enum Locations { Default = 0, Top, Bottom, Left, Right }

    /// <summary>Radio buttons for Properties.Items; EditValue is the picked item's Value.</summary>
    public class RadioGroup : Panel, ISupportInitialize
    {
        readonly RepositoryItemRadioGroup properties;
        int selectedIndex = -1;
        bool building;
        public RadioGroup() { properties = new RepositoryItemRadioGroup(); properties.Items.Owner = this; properties.Attach(this); }
        public RepositoryItemRadioGroup Properties { get { return properties; } }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler EditValueChanged;
        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                if (value == selectedIndex) return;
                selectedIndex = value;
                building = true;
                for (int i = 0; i < Controls.Count; i++) if (Controls[i] is RadioButton r) r.Checked = (int)r.Tag == value;
                building = false;
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public object EditValue
        {
            get { return selectedIndex < 0 || selectedIndex >= properties.Items.Count ? null : properties.Items[selectedIndex].Value; }
            set { SelectedIndex = properties.Items.GetItemIndexByValue(value); }
        }
        internal void ItemsChanged()
        {
            Controls.Clear();
            int n = properties.Items.Count;
            for (int i = 0; i < n; i++)
            {
                var r = new RadioButton { Text = properties.Items[i].Description, Tag = i, AutoSize = true, Location = new Point(4, 2 + i * 20), Checked = i == selectedIndex };
                r.CheckedChanged += (s, e) => { var rb = (RadioButton)s; if (!building && rb.Checked) SelectedIndex = (int)rb.Tag; };
                Controls.Add(r);
            }
        }
        public virtual void BeginInit() { }
        public virtual void EndInit() { ItemsChanged(); }
    }
    public class RepositoryItemRadioGroup : RepositoryItem
    {
        public RepositoryItemRadioGroup() { Items = new RadioGroupItemCollection(); }
        public RadioGroupItemCollection Items { get; private set; }
        public int Columns { get; set; }
    }

    public class XtraForm : Form
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public class XtraUserControl : UserControl
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public class XtraScrollableControl : ScrollableControl
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    /// <summary>Picture editor on a PictureBox; EditValue is an Image or its bytes.</summary>
    public class PictureEdit : PictureBox, ISupportInitialize
    {
        readonly RepositoryItemPictureEdit properties = new RepositoryItemPictureEdit();
        object editValue;
        public PictureEdit() { properties.Attach(this); }
        public RepositoryItemPictureEdit Properties { get { return properties; } }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get { return editValue; }
            set
            {
                editValue = value;
                if (value is Image img) Image = img;
                else if (value is byte[] bytes && bytes.Length > 0)
                {
                    try { Image = Image.FromStream(new System.IO.MemoryStream(bytes)); } catch (ArgumentException) { Image = null; }
                }
                else Image = null;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public int ItemCount { get { return Items.Count; } }
        public void BeginInit() { }
        public void EndInit() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
    public partial class ListBoxDrawItemEventArgs : DrawItemEventArgs
    {
        public ListBoxDrawItemEventArgs(DrawItemEventArgs e, object item) : base(e.Graphics, e.Font, e.Bounds, e.Index, e.State, e.ForeColor, e.BackColor) { Item = item; }
        public object Item { get; private set; }
        public bool Handled { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public delegate void ListBoxDrawItemEventHandler(object sender, ListBoxDrawItemEventArgs e);

    public class SplitterControl : Splitter
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
    public class HScrollBar : System.Windows.Forms.HScrollBar { }
    public class VScrollBar : System.Windows.Forms.VScrollBar { }

    public static class XtraMessageBox
    {
        public static DialogResult Show(string text) { return MessageBox.Show(text); }
        public static DialogResult Show(string text, string caption) { return MessageBox.Show(text, caption); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(text, caption, buttons, icon); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(owner, text, caption, buttons, icon); }
    }
}

namespace DevExpress.XtraEditors.DXErrorProvider
{
    public enum ErrorType { None = 0, Default, Information, Warning, Critical, User1, User2 }
    /// <summary>Error marks beside controls, on the WinForms ErrorProvider.</summary>
    public class DXErrorProvider : Component
    {
        readonly ErrorProvider provider = new ErrorProvider();
        public DXErrorProvider() { }
        public DXErrorProvider(IContainer container) : this() { container?.Add(this); }
        public ContainerControl ContainerControl { get { return provider.ContainerControl; } set { provider.ContainerControl = value; } }
        public void SetError(Control control, string errorText) { provider.SetError(control, errorText); }
        public void SetError(Control control, string errorText, ErrorType errorType) { provider.SetError(control, errorText); }
        public string GetError(Control control) { return provider.GetError(control); }
        public void ClearErrors() { provider.Clear(); }
        public bool HasErrors { get { return false; } }
        protected override void Dispose(bool disposing) { if (disposing) provider.Dispose(); base.Dispose(disposing); }
    }
}
