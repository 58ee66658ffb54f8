// Stand-in for DevExpress.XtraEditors: forms, labels, buttons, panels and editors, each built on the
// nearest Windows Forms control. Values, text, checked state, items and events work for real;
// skins and appearance are stored and, where simple, copied onto the control.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum FormBorderEffect { Default, None, Shadow, Glow }
    public enum SplitFixedPanel { None, Panel1, Panel2 }

    public partial class XtraForm : Form
    {
        bool closing;
        /// <summary>
        /// Raises FormClosing once at a time: a handler that calls Application.Exit would otherwise be
        /// asked again from inside itself, since Mono's Application.Exit closes every form unguarded.
        /// </summary>
        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            if (closing) return;
            closing = true;
            try { base.OnFormClosing(e); } finally { closing = false; }
        }
        /// <summary>
        /// A dialog that disposes itself ends its modal loop as on Windows: Mono enables the forms that
        /// ShowDialog disabled only when the dialog closes, so it is closed first.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && Modal && Visible) Close();
            base.Dispose(disposing);
        }
        /// <summary>
        /// No layout once the process ends: Mono then finalizes the message boxes left undisposed, and
        /// each lays out the form that owns it, whose fonts may already be finalized.
        /// </summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            if (!Environment.HasShutdownStarted) base.OnLayout(e);
        }

        /// <summary>Focusing an MDI child activates it, as Windows' MDI does: its tab comes to the front.</summary>
        public new bool Focus()
        {
            if (IsMdiChild) Activate();
            return base.Focus();
        }

        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public FormBorderEffect FormBorderEffect { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public partial class XtraUserControl : UserControl
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    /// <summary>Message box; shows the Windows Forms one.</summary>
    public static partial class XtraMessageBox
    {
        public static DialogResult Show(string text) => MessageBox.Show(text);
        public static DialogResult Show(string text, string caption) => MessageBox.Show(text, caption);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(text, caption, buttons);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
        public static DialogResult Show(IWin32Window owner, string text) => MessageBox.Show(owner, text);
        public static DialogResult Show(IWin32Window owner, string text, string caption) => MessageBox.Show(owner, text, caption);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(owner, text, caption, buttons);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(owner, text, caption, buttons, icon);
    }

    /// <summary>Label; by default it widens to fit its text.</summary>
    public partial class LabelControl : Label
    {
        public LabelControl()
        {
            AutoSize = true;
            Appearance.Changed += (s, e) => Appearance.ApplyTo(this);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public LabelAutoSizeMode AutoSizeMode
        {
            get => AutoSize ? LabelAutoSizeMode.Horizontal : LabelAutoSizeMode.None;
            set => AutoSize = value == LabelAutoSizeMode.Horizontal || value == LabelAutoSizeMode.Default;
        }
        public object StyleController { get; set; }
        public new BorderStyles BorderStyle { get; set; }
        public new ContentAlignment TextAlign { get; set; }
    }

    /// <summary>
    /// Mono lays a control's text out by the font's height, but a line that holds Thai letters takes them
    /// from the fallback font and is taller. A button then shows no caption where the whole line does not
    /// fit inside its border (its TextBoxControl flag), a combo box draws an item only where the whole line
    /// fits its row (LineLimit), and the text box of a combo's field, pinned to the font's height, cuts the
    /// line at its foot. Mono offers no setting for these, so its own fields are set here.
    /// </summary>
    internal static class ThaiText
    {
        const string ThaiLetter = "ก";
        static readonly FieldInfo buttonTextFlags = typeof(ButtonBase).GetField("text_format_flags", BindingFlags.NonPublic | BindingFlags.Instance);
        static readonly FieldInfo comboTextBox = typeof(ComboBox).GetField("textbox_ctrl", BindingFlags.NonPublic | BindingFlags.Instance);
        static readonly PropertyInfo textTopMargin = typeof(TextBoxBase).GetProperty("TopMargin", BindingFlags.NonPublic | BindingFlags.Instance);

        /// <summary>The button draws its caption whole and unclipped, placed as before.</summary>
        internal static void ShowWhole(ButtonBase button) =>
            buttonTextFlags?.SetValue(button, ((TextFormatFlags)buttonTextFlags.GetValue(button) & ~TextFormatFlags.TextBoxControl) | TextFormatFlags.NoClipping);

        /// <summary>The combo box draws its items in rows as high as a Thai line, and its field's line is raised into its text box.</summary>
        internal static void ShowWhole(ComboBox combo)
        {
            combo.DrawMode = DrawMode.OwnerDrawFixed;
            combo.DrawItem += (s, e) =>
            {
                e.DrawBackground();
                if (e.Index >= 0)
                    TextRenderer.DrawText(e.Graphics, combo.GetItemText(combo.Items[e.Index]), e.Font, e.Bounds,
                        combo.Enabled ? e.ForeColor : SystemColors.GrayText, TextFormatFlags.VerticalCenter | TextFormatFlags.NoPrefix | TextFormatFlags.NoClipping);
                e.DrawFocusRectangle();
            };
            combo.FontChanged += (s, e) => Fit(combo);
            combo.DropDownStyleChanged += (s, e) => Fit(combo);
            Fit(combo);
        }

        static void Fit(ComboBox combo)
        {
            int line = TextRenderer.MeasureText(ThaiLetter, combo.Font).Height;
            combo.ItemHeight = line;
            if (comboTextBox?.GetValue(combo) is TextBox box)
                textTopMargin?.SetValue(box, (int)Math.Floor((combo.Font.Height - line) / 2.0));
        }
    }

    /// <summary>Button; shows its caption whole, Thai included (<see cref="ThaiText"/>).</summary>
    public partial class SimpleButton : Button
    {
        public SimpleButton()
        {
            ThaiText.ShowWhole(this);
            Appearance.Changed += (s, e) => Appearance.ApplyTo(this);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public BorderStyles ButtonStyle { get; set; }
        public object StyleController { get; set; }
    }

    /// <summary>Text editor on a TextBox: EditValue is the text, EditValueChanged follows TextChanged.</summary>
    public partial class TextEdit : TextBox
    {
        RepositoryItemTextEdit properties;
        public TextEdit() { Properties = CreateProperties(); }
        protected virtual RepositoryItemTextEdit CreateProperties() => new RepositoryItemTextEdit();
        public RepositoryItemTextEdit Properties
        {
            get => properties;
            private set
            {
                properties = value;
                properties.OwnerEdit = this;
                properties.Appearance.Changed += (s, e) => properties.Appearance.ApplyTo(this);
            }
        }
        public event EventHandler EditValueChanged;
        public virtual object EditValue { get => Text; set => Text = value == null || value is DBNull ? "" : value.ToString(); }
        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            EditValueChanged?.Invoke(this, e);
        }
        public object StyleController { get; set; }
        public new BorderStyles BorderStyle { get; set; }
    }

    public partial class ButtonEdit : TextEdit { }

    public partial class MemoEdit : TextEdit
    {
        public MemoEdit() { Multiline = true; ScrollBars = ScrollBars.Vertical; }
        protected override RepositoryItemTextEdit CreateProperties() => new RepositoryItemMemoEdit();
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
    }

    /// <summary>Number editor: the text must stay a number, Value reads it.</summary>
    public partial class SpinEdit : TextEdit
    {
        protected override RepositoryItemTextEdit CreateProperties() => new RepositoryItemSpinEdit();
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        public decimal Value
        {
            get => decimal.TryParse(Text, out var v) ? v : 0m;
            set => Text = value.ToString();
        }
        public override object EditValue { get => Value; set => base.EditValue = value; }
    }

    /// <summary>Date editor on a DateTimePicker; EditValue is a DateTime (or Nothing when cleared).</summary>
    public partial class DateEdit : DateTimePicker
    {
        public DateEdit()
        {
            Properties = new RepositoryItemDateEdit { OwnerEdit = this };
            Format = DateTimePickerFormat.Custom;
            CustomFormat = "dd/MM/yyyy";
        }
        public RepositoryItemDateEdit Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => Value;
            set => Value = value == null || value is DBNull ? DateTime.Today : Convert.ToDateTime(value);
        }
        public DateTime DateTime { get => Value; set => Value = value; }
        protected override void OnValueChanged(EventArgs e)
        {
            base.OnValueChanged(e);
            EditValueChanged?.Invoke(this, e);
        }
        protected override void OnCreateControl()
        {
            var mask = Properties.Mask.EditMask;
            if (!string.IsNullOrEmpty(mask) && mask.IndexOfAny(new[] { 'd', 'M', 'y' }) >= 0) CustomFormat = mask;
            base.OnCreateControl();
        }
    }

    /// <summary>Combo box editor on a ComboBox; Properties.Items are its items.</summary>
    public partial class ComboBoxEdit : ComboBox
    {
        public ComboBoxEdit()
        {
            ThaiText.ShowWhole(this);
            Properties = new RepositoryItemComboBox { OwnerEdit = this };
            Properties.Items.Owner = this;
        }
        public RepositoryItemComboBox Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue { get => SelectedItem ?? Text; set => Text = value?.ToString() ?? ""; }
        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            EditValueChanged?.Invoke(this, e);
        }
        protected override void OnCreateControl()
        {
            if (Properties.TextEditStyle == TextEditStyles.DisableTextEditor) DropDownStyle = ComboBoxStyle.DropDownList;
            base.OnCreateControl();
        }
    }

    /// <summary>Look-up editor on a ComboBox bound to Properties.DataSource.</summary>
    public partial class LookUpEdit : ComboBox
    {
        public LookUpEdit() { ThaiText.ShowWhole(this); Properties = new RepositoryItemLookUpEdit { OwnerEdit = this }; }
        public RepositoryItemLookUpEdit Properties { get; }
        public event EventHandler EditValueChanged;
        bool binding;
        internal void BindList(object source, string display, string value) => Rebind(() =>
        {
            DataSource = source;
            if (display.Length > 0) DisplayMember = display;
            if (value.Length > 0) ValueMember = value;
        });
        /// <summary>Changes the list or its members; the editor keeps its value and raises no EditValueChanged.</summary>
        internal void Rebind(Action change)
        {
            string text = Text;
            binding = true;
            try { change(); SelectedIndex = -1; Text = text; }
            finally { binding = false; }
        }
        public object EditValue
        {
            get => SelectedIndex >= 0 && ValueMember.Length > 0 ? SelectedValue : (object)Text;
            set => Text = value?.ToString() ?? "";
        }
        public int ItemIndex { get => SelectedIndex; set => SelectedIndex = value < Items.Count ? value : -1; }
        /// <summary>The data row whose display text equals the editor's text, or Nothing.</summary>
        public object GetSelectedDataRow()
        {
            if (SelectedIndex >= 0 && string.Equals(GetItemText(SelectedItem), Text, StringComparison.OrdinalIgnoreCase)) return SelectedItem;
            foreach (object item in Items)
                if (string.Equals(GetItemText(item), Text, StringComparison.OrdinalIgnoreCase)) return item;
            return null;
        }
        string raisedText = "";
        /// <summary>Raises EditValueChanged once for each new value, whether typed or chosen from the list.</summary>
        void OnEditValueChanged(EventArgs e)
        {
            if (binding || Text == raisedText) return;
            raisedText = Text;
            EditValueChanged?.Invoke(this, e);
        }
        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            OnEditValueChanged(e);
        }
        // Mono changes the text of a bound list's choice without TextChanged when the list's position stays.
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            OnEditValueChanged(e);
        }
    }

    public partial class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit { OwnerEdit = this }; }
        public RepositoryItemCheckEdit Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue { get => Checked; set => Checked = value != null && !(value is DBNull) && Convert.ToBoolean(value); }
        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            EditValueChanged?.Invoke(this, e);
        }
        public object StyleController { get; set; }
    }

    /// <summary>Radio group: one RadioButton per item, each in its share of the panel's width; SelectedIndex is the checked one.</summary>
    public partial class RadioGroup : Panel
    {
        int selectedIndex = -1;
        public RadioGroup()
        {
            Properties = new RepositoryItemRadioGroup { OwnerEdit = this };
            Properties.Items.Changed += (s, e) => BuildButtons();
        }
        public RepositoryItemRadioGroup Properties { get; }
        public event EventHandler SelectedIndexChanged;
        public event EventHandler EditValueChanged;
        void BuildButtons()
        {
            Controls.Clear();
            int n = Properties.Items.Count;
            for (int i = 0; i < n; i++)
            {
                int index = i;
                var b = new RadioButton { Text = Properties.Items[i].Description, Checked = i == selectedIndex };
                b.CheckedChanged += (s, e) => { if (b.Checked) SelectedIndex = index; };
                Controls.Add(b);
            }
        }
        void PlaceButtons()
        {
            int n = Controls.Count;
            for (int i = 0; i < n; i++) Controls[i].SetBounds(4 + i * (Width - 4) / n, 0, (Width - 4) / n, Height);
        }
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            PlaceButtons();
        }
        public int SelectedIndex
        {
            get => selectedIndex;
            set
            {
                if (value == selectedIndex) return;
                selectedIndex = value;
                for (int i = 0; i < Controls.Count; i++) ((RadioButton)Controls[i]).Checked = i == value;
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public object EditValue
        {
            get => selectedIndex >= 0 && selectedIndex < Properties.Items.Count ? Properties.Items[selectedIndex].Value : null;
            set => SelectedIndex = Properties.Items.FindIndex(i => Equals(i.Value, value));
        }
    }

    public partial class PictureEdit : PictureBox
    {
        public PictureEdit()
        {
            Properties = new RepositoryItemPictureEdit { OwnerEdit = this };
            SizeMode = PictureBoxSizeMode.Zoom;
        }
        public RepositoryItemPictureEdit Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => Image;
            set
            {
                Image = value is byte[] bytes ? Image.FromStream(new System.IO.MemoryStream(bytes)) : value as Image;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
    }

    public partial class GroupControl : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public new BorderStyles BorderStyle { get; set; }
        public GroupControl()
        {
            AppearanceCaption.Changed += (s, e) => AppearanceCaption.ApplyTo(this);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public bool ShowCaption { get; set; } = true;
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    public partial class PanelControl : Panel
    {
        public PanelControl()
        {
            Appearance.Changed += (s, e) => Appearance.ApplyTo(this);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public new BorderStyles BorderStyle { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    public partial class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public new SplitterPanel Panel1 => base.Panel1;
        public new SplitterPanel Panel2 => base.Panel2;
        public bool Horizontal
        {
            get => Orientation == Orientation.Vertical;
            set => Orientation = value ? Orientation.Vertical : Orientation.Horizontal;
        }
        public int SplitterPosition { get => SplitterDistance; set { if (value > 0) SplitterDistance = value; } }
        public new SplitFixedPanel FixedPanel { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public partial class SplitterControl : Splitter { }

    public partial class ProgressBarControl : ProgressBar
    {
        public ProgressBarControl() { Properties = new RepositoryItemProgressBar { OwnerEdit = this }; }
        public RepositoryItemProgressBar Properties { get; }
        public int Position { get => Value; set => Value = Math.Max(Minimum, Math.Min(Maximum, value)); }
        public object EditValue { get => Value; set => Position = Convert.ToInt32(value); }
    }

    public partial class MarqueeProgressBarControl : ProgressBar
    {
        public MarqueeProgressBarControl()
        {
            Properties = new RepositoryItemMarqueeProgressBar { OwnerEdit = this };
            Style = ProgressBarStyle.Marquee;
        }
        public RepositoryItemMarqueeProgressBar Properties { get; }
        public object EditValue { get; set; }
    }

    public partial class ListBoxDrawItemEventArgs : EventArgs
    {
        public ListBoxDrawItemEventArgs(Graphics graphics, AppearanceObject appearance, Rectangle bounds, object item, int index, DrawItemState state)
        {
            Graphics = graphics; Appearance = appearance; Bounds = bounds; Item = item; Index = index; State = state;
            Cache = new Utils.Drawing.GraphicsCache(graphics);
        }
        public Graphics Graphics { get; }
        public Utils.Drawing.GraphicsCache Cache { get; }
        public DrawItemState State { get; }
        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public object Item { get; }
        public int Index { get; }
        public bool Handled { get; set; }
    }
}

namespace DevExpress.Utils.Drawing
{
    /// <summary>Draws on a Graphics.</summary>
    public partial class GraphicsCache
    {
        public GraphicsCache(Graphics graphics) { Graphics = graphics; }
        public Graphics Graphics { get; }
        public void FillRectangle(Brush brush, Rectangle rect) => Graphics.FillRectangle(brush, rect);
        public void DrawString(string s, Font font, Brush brush, Rectangle rect, StringFormat format) => Graphics.DrawString(s, font, brush, rect, format);
    }

    public enum ImageLayoutMode { Default, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight, Stretch, ZoomInside, ZoomOutside, StretchHorizontal, StretchVertical, Squeeze }
}
