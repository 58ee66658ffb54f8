// Stand-in for DevExpress.XtraSplashScreen, DevExpress.XtraWaitForm, DevExpress.XtraEditors.ColorWheel,
// DevExpress.XtraVerticalGrid: wait form, colour dialog and property grid, each on plain Windows Forms.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace DevExpress.XtraWaitForm
{
    /// <summary>A small progress window that shows a caption and a description.</summary>
    public partial class WaitForm : XtraForm
    {
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
        public virtual void SetCaption(string caption) { Text = caption; }
        public virtual void SetDescription(string description) { }
        public virtual void ProcessCommand(Enum cmd, object arg) { }
    }
}

namespace DevExpress.XtraSplashScreen
{
    /// <summary>Shows one wait form at a time over its parent and passes descriptions and commands to it.</summary>
    public partial class SplashScreenManager
    {
        static Form current;
        public static SplashScreenManager Default { get; } = new SplashScreenManager();

        /// <summary>
        /// This stub opens the wait form on the calling thread and ignores useFadeIn and
        /// useFadeOut, whereas DevExpress runs splash forms on a separate thread and fades them in
        /// and out when asked. Here the form repaints only when the caller pumps messages or calls
        /// Update.
        /// </summary>
        public static void ShowForm(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut, bool throwExceptionIfAlreadyOpened)
        {
            if (current != null)
            {
                if (throwExceptionIfAlreadyOpened) throw new InvalidOperationException("Splash Form has already been opened.");
                return;
            }
            current = (Form)Activator.CreateInstance(splashFormType);
            if (parentForm != null && parentForm.IsHandleCreated)
            {
                current.StartPosition = FormStartPosition.Manual;
                current.Location = new Point(parentForm.Left + (parentForm.Width - current.Width) / 2, parentForm.Top + (parentForm.Height - current.Height) / 2);
            }
            current.Show();
            current.Update();
        }

        public static void CloseForm(bool throwExceptionIfAlreadyClosed)
        {
            if (current == null)
            {
                if (throwExceptionIfAlreadyClosed) throw new InvalidOperationException("Splash Form is not opened.");
                return;
            }
            current.Close();
            current.Dispose();
            current = null;
        }

        public void SetWaitFormDescription(string description)
        {
            if (current is XtraWaitForm.WaitForm w) { w.SetDescription(description); w.Update(); }
        }

        public void SendCommand(Enum cmd, object arg) => (current as XtraWaitForm.WaitForm)?.ProcessCommand(cmd, arg);
    }
}

namespace DevExpress.XtraEditors.ColorWheel
{
    /// <summary>Colour picker dialog: a Windows Forms colour dialog behind a button.</summary>
    public partial class ColorWheelForm : XtraForm
    {
        public ColorWheelForm()
        {
            Text = "Color Wheel";
            ClientSize = new Size(260, 90);
            var pick = new Button { Text = "Color...", Location = new Point(10, 10), Width = 100 };
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(90, 55) };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(170, 55) };
            pick.Click += (s, e) =>
            {
                using (var d = new ColorDialog { Color = SelectedColor })
                    if (d.ShowDialog(this) == DialogResult.OK) SelectedColor = d.Color;
            };
            Controls.AddRange(new Control[] { pick, ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
        }
        public Color SelectedColor { get; set; } = Color.White;
    }
}

namespace DevExpress.XtraVerticalGrid
{
    using DevExpress.XtraVerticalGrid.Rows;

    public enum PropertySort { NoSort, Alphabetical, Categorized }

    public partial class PropertyGridOptionsBehavior
    {
        /// <summary>
        /// PropertySort is only stored: rows appear in the order they were added, unlike
        /// DevExpress, which orders them as this option says.
        /// </summary>
        public PropertySort PropertySort { get; set; }
    }

    /// <summary>Edits the properties of SelectedObject named by its editor rows: one caption and text box per row.</summary>
    public partial class PropertyGridControl : Panel, ISupportInitialize
    {
        object selectedObject;
        public PropertyGridControl() { AutoScroll = true; Rows = new RowCollection(null); }
        public PropertyGridOptionsBehavior OptionsBehavior { get; } = new PropertyGridOptionsBehavior();
        public RowCollection Rows { get; }
        public object SelectedObject
        {
            get => selectedObject;
            // With no rows added, this stub shows no editors, whereas the DevExpress property grid
            // creates a row for each browsable property of the selected object. Every row here
            // also gets a plain text box, where DevExpress picks an editor by the property's type.
            set { selectedObject = value; ForEachRow(r => r.Grid = this); BuildEditors(); }
        }
        void ForEachRow(Action<BaseRow> action)
        {
            void Walk(IEnumerable<BaseRow> rows) { foreach (var r in rows) { action(r); Walk(r.ChildRows); } }
            Walk(Rows);
        }
        public BaseRow GetRowByFieldName(string fieldName)
        {
            BaseRow found = null;
            ForEachRow(r => { if (found == null && r.Properties.FieldName == fieldName) found = r; });
            return found;
        }
        void BuildEditors()
        {
            Controls.Clear();
            int y = 4;
            ForEachRow(r =>
            {
                if (r is CategoryRow)
                {
                    Controls.Add(new Label { Text = r.Properties.Caption, Location = new Point(4, y), AutoSize = true, Font = new Font(Font, FontStyle.Bold) });
                    y += 24;
                    return;
                }
                var prop = selectedObject?.GetType().GetProperty(r.Properties.FieldName);
                Controls.Add(new Label { Text = r.Properties.Caption, Location = new Point(16, y + 3), Width = 110 });
                var box = new TextBox { Name = r.Properties.FieldName, Location = new Point(130, y), Width = Math.Max(120, Width - 140), Text = Convert.ToString(r.Properties.Value) };
                var pwd = prop?.GetCustomAttributes(typeof(PasswordPropertyTextAttribute), true).OfType<PasswordPropertyTextAttribute>().FirstOrDefault();
                if (pwd != null && pwd.Password) box.UseSystemPasswordChar = true;
                box.TextChanged += (s, e) => r.Properties.Value = box.Text;
                Controls.Add(box);
                y += 26;
            });
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraVerticalGrid.Rows
{
    public partial class RowProperties
    {
        internal BaseRow Row;
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        /// <summary>The value of the selected object's property named FieldName.</summary>
        public object Value
        {
            get
            {
                var obj = Row.Grid?.SelectedObject;
                return obj?.GetType().GetProperty(FieldName)?.GetValue(obj, null);
            }
            set
            {
                var obj = Row.Grid?.SelectedObject;
                obj?.GetType().GetProperty(FieldName)?.SetValue(obj, value, null);
            }
        }
    }

    public partial class RowCollection : List<BaseRow>
    {
        readonly BaseRow parent;
        internal RowCollection(BaseRow parent) { this.parent = parent; }
        public new void Add(BaseRow row) { row.Grid = parent?.Grid; base.Add(row); }
    }

    public abstract partial class BaseRow
    {
        protected BaseRow(string fieldName)
        {
            Properties = new RowProperties { Row = this, FieldName = fieldName, Caption = fieldName };
            ChildRows = new RowCollection(this);
        }
        internal PropertyGridControl Grid;
        public RowProperties Properties { get; }
        public RowCollection ChildRows { get; }
    }

    public partial class CategoryRow : BaseRow
    {
        public CategoryRow(string caption) : base("") { Properties.Caption = caption; }
    }

    public partial class EditorRow : BaseRow
    {
        public EditorRow(string fieldName) : base(fieldName) { }
    }
}
