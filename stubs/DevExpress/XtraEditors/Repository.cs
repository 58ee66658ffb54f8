// Stand-in for DevExpress.XtraEditors.Repository, .Controls and .Mask: the editors' settings objects.
// A RepositoryItem keeps an editor's settings; where a setting changes what the editor does
// (read-only, casing, items, data source) the owning control applies it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }

    public partial class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
        public CultureInfo Culture { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, Ellipsis, Combo, Delete, OK, Plus, Minus, Redo, Undo, Search, Clear }
    public enum BorderStyles { NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003, Default }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum BestFitMode { None, BestFit, BestFitResizePopup, ShowHeader }
    public enum PictureSizeMode { Clip, Stretch, Zoom, StretchHorizontal, StretchVertical, Squeeze }
    public enum CameraMenuItemVisibility { Auto, Always, Never }

    public partial class EditorButton
    {
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
    }

    public partial class EditorButtonCollection : List<EditorButton>
    {
        public void AddRange(EditorButton[] buttons) { base.AddRange(buttons); }
    }

    public partial class RadioGroupItem
    {
        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; set; }
        public string Description { get; set; }
    }

    public partial class BaseContainerValidateEditorEventArgs : EventArgs
    {
        public BaseContainerValidateEditorEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public enum CalendarView { Default, Classic, ClassicNew, Vista, TouchUI }

    /// <summary>An editor's settings. OwnerEdit is the control that shows them, if any.</summary>
    public partial class RepositoryItem : Component, ISupportInitialize
    {
        bool readOnly;
        public Control OwnerEdit { get; internal set; }
        public string Name { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public BorderStyles BorderStyle { get; set; }
        public bool AutoHeight { get; set; } = true;
        public bool AllowFocused { get; set; } = true;
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public bool ReadOnly
        {
            get => readOnly;
            // ReadOnly reaches only a text-box owner; any other owning control stays editable,
            // unlike DevExpress, where every editor turns read-only.
            set { readOnly = value; if (OwnerEdit is TextBoxBase t) t.ReadOnly = value; }
        }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    public partial class RepositoryItemTextEdit : RepositoryItem
    {
        CharacterCasing casing;
        bool useSystemPasswordChar;
        char passwordChar;
        public MaskProperties Mask { get; } = new MaskProperties();
        public string NullText { get; set; } = "";
        int maxLength;
        public int MaxLength
        {
            get => maxLength;
            // A MaxLength of 0 or less gives the TextBox its default limit of 32767 characters,
            // whereas DevExpress treats 0 as no limit.
            set { maxLength = value; if (OwnerEdit is TextBox t) t.MaxLength = value > 0 ? value : 32767; }
        }
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public TextEditStyles TextEditStyle { get; set; }
        public CharacterCasing CharacterCasing
        {
            get => casing;
            set { casing = value; if (OwnerEdit is TextBox t) t.CharacterCasing = value; }
        }
        public bool UseSystemPasswordChar
        {
            get => useSystemPasswordChar;
            set { useSystemPasswordChar = value; if (OwnerEdit is TextBox t) t.UseSystemPasswordChar = value; }
        }
        public char PasswordChar
        {
            get => passwordChar;
            set { passwordChar = value; if (OwnerEdit is TextBox t) t.PasswordChar = value; }
        }
    }

    public partial class RepositoryItemButtonEdit : RepositoryItemTextEdit { }
    public partial class RepositoryItemMemoEdit : RepositoryItemTextEdit { }

    public partial class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        /// <summary>
        /// MinValue and MaxValue are only stored, and SpinEdit's Value is never held between them,
        /// unlike DevExpress, which keeps the value within this range.
        /// </summary>
        public decimal MinValue { get; set; }
        public decimal MaxValue { get; set; }
    }

    public partial class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemDateEdit CalendarTimeProperties => this;
        public CalendarView CalendarView { get; set; }
        public DefaultBoolean VistaDisplayMode { get; set; }
    }

    /// <summary>The items of a combo box; changes go straight to the owning WinForms combo.</summary>
    public partial class ComboBoxItemCollection : IEnumerable
    {
        readonly List<object> items = new List<object>();
        internal ComboBox Owner;
        public int Count => Owner != null ? Owner.Items.Count : items.Count;
        public object this[int index] => Owner != null ? Owner.Items[index] : items[index];
        public void Add(object item) { if (Owner != null) Owner.Items.Add(item); else items.Add(item); }
        public void AddRange(object[] values) { foreach (var v in values) Add(v); }
        public void Clear() { if (Owner != null) Owner.Items.Clear(); else items.Clear(); }
        public IEnumerator GetEnumerator() => Owner != null ? Owner.Items.GetEnumerator() : items.GetEnumerator();
    }

    public partial class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
        public bool PopupSizeable { get; set; }
        /// <summary>Raised to draw an item of the drop-down list.</summary>
        public event EventHandler<ListBoxDrawItemEventArgs> DrawItem;
    }

    public partial class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        public object DataSource
        {
            get => (OwnerEdit as LookUpEdit)?.DataSource;
            set { if (OwnerEdit is LookUpEdit l) l.BindList(value, DisplayMember, ValueMember); }
        }
        string displayMember = "", valueMember = "";
        public string DisplayMember
        {
            get => displayMember;
            set { displayMember = value; if (OwnerEdit is LookUpEdit l) l.Rebind(() => l.DisplayMember = value); }
        }
        public string ValueMember
        {
            get => valueMember;
            set { valueMember = value; if (OwnerEdit is LookUpEdit l) l.Rebind(() => l.ValueMember = value); }
        }
        public BestFitMode BestFitMode { get; set; }
    }

    public partial class RepositoryItemCheckEdit : RepositoryItem
    {
        string caption = "";
        public string Caption
        {
            get => caption;
            set { caption = value; if (OwnerEdit != null) OwnerEdit.Text = value; }
        }
        public HorzAlignment GlyphAlignment { get; set; }
    }

    public partial class RepositoryItemRadioGroup : RepositoryItem
    {
        public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
        public HorzAlignment GlyphAlignment { get; set; }
        public int Columns { get; set; }
    }

    public partial class RepositoryItemPictureEdit : RepositoryItem
    {
        public PictureSizeMode SizeMode { get; set; }
        public DefaultBoolean ShowMenu { get; set; }
        public CameraMenuItemVisibility ShowCameraMenuItem { get; set; }
        public float ZoomAccelerationFactor { get; set; }
    }

    public partial class RepositoryItemProgressBar : RepositoryItem
    {
        /// <summary>
        /// Minimum is only stored and never reaches the ProgressBar, unlike Maximum and unlike
        /// DevExpress, where it sets the bar's lower bound.
        /// </summary>
        public int Minimum { get; set; }
        int maximum = 100;
        public int Maximum
        {
            get => maximum;
            set { maximum = value; if (OwnerEdit is ProgressBar p) p.Maximum = value; }
        }
        public bool ShowTitle { get; set; }
    }

    public partial class RepositoryItemMarqueeProgressBar : RepositoryItem
    {
        public bool ShowTitle { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>The choices of a radio group; the owning RadioGroup rebuilds its buttons on change.</summary>
    public partial class RadioGroupItemCollection : List<RadioGroupItem>
    {
        internal event EventHandler Changed;
        public new void Add(RadioGroupItem item) { base.Add(item); Changed?.Invoke(this, EventArgs.Empty); }
        public new void AddRange(IEnumerable<RadioGroupItem> items) { base.AddRange(items); Changed?.Invoke(this, EventArgs.Empty); }
        public new void Clear() { base.Clear(); Changed?.Invoke(this, EventArgs.Empty); }
    }
}

namespace DevExpress.Utils
{
    public partial class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            // FormatString is applied whatever FormatType holds; in DevExpress a FormatType of
            // None leaves the value unformatted.
            if (FormatString.Length > 0 && value is IFormattable f)
                return FormatString.Contains("{") ? string.Format(FormatString, value) : f.ToString(FormatString, null);
            return value.ToString();
        }
    }
}
