// Stand-in for DevExpress.XtraPivotGrid, DevExpress.Data.PivotGrid and DevExpress.PivotGrid: a pivot
// table over a DataTable. Row-area fields group the rows, column-area fields spread the data-area
// fields across columns, and each data field is summarised (Sum, Count, Min, Max, Average) per cell,
// with grand totals. The result is shown in a read-only DataGridView and can be exported.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data.PivotGrid;
using DevExpress.Utils;
using DevExpress.XtraPrinting;

namespace DevExpress.Data.PivotGrid
{
    public enum PivotSummaryType { Count, Sum, Min, Max, Average }
}

namespace DevExpress.PivotGrid
{
    /// <summary>Caption of a pivot element, as given to header-drawing events.</summary>
    public partial class PivotHeaderInfo
    {
        public string Caption { get; internal set; } = "";
    }
}

namespace DevExpress.XtraPivotGrid
{
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }

    public partial class PivotGridFieldAppearances
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
    }

    /// <summary>A field of the data source placed in an area of the pivot.</summary>
    public partial class PivotGridField
    {
        public PivotGridField() { }
        public PivotGridField(string fieldName, PivotArea area) { FieldName = fieldName; Area = area; }
        public string FieldName { get; set; } = "";
        public PivotArea Area { get; set; }
        public int AreaIndex { get; set; } = -1;
        public string Caption { get; set; } = "";
        public bool Visible { get; set; } = true;
        /// <summary>
        /// This width is only stored here and no grid column is sized from it, whereas DevExpress
        /// lays out the field's values at this width.
        /// </summary>
        public int Width { get; set; } = 100;
        public PivotSummaryType SummaryType { get; set; } = PivotSummaryType.Sum;
        public FormatInfo ValueFormat { get; } = new FormatInfo();
        public PivotGridFieldAppearances Appearance { get; } = new PivotGridFieldAppearances();
        public string HeaderDisplayText => Caption.Length > 0 ? Caption : FieldName;
    }

    public partial class PivotGridFieldCollection : IEnumerable<PivotGridField>
    {
        readonly List<PivotGridField> items = new List<PivotGridField>();
        readonly PivotGridControl owner;
        internal PivotGridFieldCollection(PivotGridControl owner) { this.owner = owner; }
        public int Count => items.Count;
        public PivotGridField this[int index] => items[index];
        public void Add(PivotGridField field) { items.Add(field); owner.RefreshData(); }
        public void AddRange(PivotGridField[] fields) { items.AddRange(fields); owner.RefreshData(); }
        public void Clear() { items.Clear(); owner.RefreshData(); }
        public IEnumerator<PivotGridField> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    public partial class PivotGridOptionsView
    {
        internal Action Changed;
        bool rowTotals = true, columnTotals = true, rowGrand = true, columnGrand = true;
        /// <summary>Sub-totals of outer row and column field values; kept as set (the table here has none).</summary>
        public bool ShowRowTotals { get => rowTotals; set => rowTotals = value; }
        public bool ShowColumnTotals { get => columnTotals; set => columnTotals = value; }
        /// <summary>The "Grand Total" row under the rows.</summary>
        public bool ShowRowGrandTotals { get => rowGrand; set { rowGrand = value; Changed?.Invoke(); } }
        /// <summary>The "Grand Total" columns after the column field values.</summary>
        public bool ShowColumnGrandTotals { get => columnGrand; set { columnGrand = value; Changed?.Invoke(); } }
        /// <summary>
        /// This flag is only stored in this stub, so the grand total columns keep their "Grand
        /// Total" header text either way, whereas DevExpress hides that header when the flag is
        /// false.
        /// </summary>
        public bool ShowColumnGrandTotalHeader { get; set; } = true;
    }

    public partial class PivotGridOptionsPrint { public bool MergeColumnFieldValues { get; set; } }
    public partial class PivotGridOptionsDataField { public string Caption { get; set; } = "Data"; }

    public partial class PivotGridAppearances
    {
        /// <summary>
        /// Neither area appearance is ever applied in this stub, whereas DevExpress paints the
        /// header areas with them.
        /// </summary>
        public AppearanceObject HeaderArea { get; } = new AppearanceObject();
        public AppearanceObject RowHeaderArea { get; } = new AppearanceObject();
    }

    public partial class PivotCustomAppearanceEventArgs : EventArgs
    {
        internal PivotCustomAppearanceEventArgs(PivotGridField dataField, object value, AppearanceObject appearance)
        { DataField = dataField; Value = value; Appearance = appearance; }
        public PivotGridField DataField { get; }
        public object Value { get; }
        public AppearanceObject Appearance { get; }
    }

    public partial class PivotCustomDrawFieldHeaderEventArgs : EventArgs
    {
        internal PivotCustomDrawFieldHeaderEventArgs(PivotGridField field)
        { Field = field; Info = new PivotGrid.PivotHeaderInfo { Caption = field?.HeaderDisplayText ?? "" }; }
        public PivotGridField Field { get; }
        public PivotGrid.PivotHeaderInfo Info { get; }
    }

    /// <summary>The pivot table control: recomputed whenever its data source, fields or totals change.</summary>
    public partial class PivotGridControl : DataGridView, ISupportInitialize
    {
        object dataSource;
        int updateLock;
        ExportTable table = new ExportTable();

        public PivotGridControl()
        {
            Fields = new PivotGridFieldCollection(this);
            OptionsView.Changed = RefreshData;
            ReadOnly = true;
            AllowUserToAddRows = AllowUserToDeleteRows = AllowUserToResizeRows = false;
            RowHeadersVisible = false;
            BackgroundColor = SystemColors.Window;
        }
        public new object DataSource
        {
            get => dataSource;
            set { dataSource = value; RefreshData(); }
        }
        public PivotGridFieldCollection Fields { get; }
        public PivotGridOptionsView OptionsView { get; } = new PivotGridOptionsView();
        public PivotGridOptionsPrint OptionsPrint { get; } = new PivotGridOptionsPrint();
        public PivotGridOptionsDataField OptionsDataField { get; } = new PivotGridOptionsDataField();
        public PivotGridAppearances Appearance { get; } = new PivotGridAppearances();
        public event EventHandler<PivotCustomAppearanceEventArgs> CustomAppearance;
        /// <summary>Raised for each field header shown; a header font set here is used for its column.</summary>
        public event EventHandler<PivotCustomDrawFieldHeaderEventArgs> CustomDrawFieldHeader;

        public void BeginInit() { }
        public void EndInit() { }
        public void BeginUpdate() => updateLock++;
        public void EndUpdate() { if (updateLock > 0 && --updateLock == 0) RefreshData(); }
        public void BestFit() => AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);

        public void ExportToXls(string filePath) => table.WriteXls(filePath, false);
        public void ExportToXlsx(string filePath) => table.WriteXls(filePath, true);
        /// <summary>
        /// The options are ignored here and the file is the same as from the overload without them,
        /// whereas DevExpress applies them to the export.
        /// </summary>
        public void ExportToXlsx(string filePath, XlsxExportOptions options) => table.WriteXls(filePath, true);
        public void ExportToPdf(string filePath) => table.WritePdf(filePath, "");

        List<PivotGridField> InArea(PivotArea area) =>
            Fields.Where(f => f.Area == area && f.Visible).Select((f, i) => (f, i))
                  .OrderBy(p => p.f.AreaIndex < 0 ? int.MaxValue : p.f.AreaIndex).ThenBy(p => p.i).Select(p => p.f).ToList();

        /// <summary>Groups the rows by the row and column fields, summarises the data fields and shows the table.</summary>
        internal void RefreshData()
        {
            if (updateLock > 0) return;
            var source = dataSource is DataTable dt ? dt.DefaultView : ListBindingHelper.GetList(dataSource) as IList;
            var props = source == null ? null : ListBindingHelper.GetListItemProperties(source);
            var rowFields = InArea(PivotArea.RowArea);
            var colFields = InArea(PivotArea.ColumnArea);
            var dataFields = InArea(PivotArea.DataArea);
            object Value(object item, PivotGridField f) => props?.Find(f.FieldName, true)?.GetValue(item);
            var records = source == null ? new List<object>() : source.Cast<object>().ToList();
            Key KeyOf(object item, List<PivotGridField> fs) => new Key(fs.Select(f => Value(item, f)).ToArray());

            var rowKeys = records.Select(r => KeyOf(r, rowFields)).Distinct().OrderBy(k => k).ToList();
            var colKeys = records.Select(r => KeyOf(r, colFields)).Distinct().OrderBy(k => k).ToList();
            if (colKeys.Count == 0) colKeys.Add(new Key(new object[0]));
            var cells = records.GroupBy(r => (KeyOf(r, rowFields), KeyOf(r, colFields))).ToDictionary(g => g.Key, g => g.ToList());
            var byRow = records.GroupBy(r => KeyOf(r, rowFields)).ToDictionary(g => g.Key, g => g.ToList());
            var byCol = records.GroupBy(r => KeyOf(r, colFields)).ToDictionary(g => g.Key, g => g.ToList());

            string ColumnText(Key k) => string.Join(" | ", k.Values.Select((v, i) => colFields[i].ValueFormat.GetDisplayText(v)));
            var headers = rowFields.Select(f => f.HeaderDisplayText).ToList();
            var columns = new List<(Key key, PivotGridField data)>();
            foreach (var k in colKeys)
                foreach (var d in dataFields)
                {
                    columns.Add((k, d));
                    var text = ColumnText(k);
                    headers.Add(dataFields.Count > 1 || text.Length == 0 ? (text.Length > 0 ? text + " | " : "") + d.HeaderDisplayText : text);
                }
            bool grandColumns = OptionsView.ShowColumnGrandTotals && colFields.Count > 0;
            if (grandColumns)
                foreach (var d in dataFields) { columns.Add((null, d)); headers.Add("Grand Total" + (dataFields.Count > 1 ? " | " + d.HeaderDisplayText : "")); }

            object Summary(List<object> items, PivotGridField d) => items == null ? null : Summarise(items.Select(i => Value(i, d)), d.SummaryType);
            table = new ExportTable { Headers = headers.ToArray() };
            var styles = new List<(int row, int col, AppearanceObject a)>();
            void AddRow(object[] labels, Func<Key, List<object>> itemsFor)
            {
                var cellsOfRow = labels.ToList();
                foreach (var (key, d) in columns)
                {
                    var value = Summary(itemsFor(key), d);
                    if (CustomAppearance != null && value != null)
                    {
                        var a = new AppearanceObject { Font = Font };
                        CustomAppearance(this, new PivotCustomAppearanceEventArgs(d, value, a));
                        styles.Add((table.Rows.Count, cellsOfRow.Count, a));
                    }
                    cellsOfRow.Add(value ?? "");
                }
                table.Rows.Add(cellsOfRow.ToArray());
            }
            foreach (var rk in rowKeys)
                AddRow(rk.Values.Select((v, i) => (object)rowFields[i].ValueFormat.GetDisplayText(v)).ToArray(),
                       ck => ck == null ? byRow[rk] : cells.TryGetValue((rk, ck), out var items) ? items : null);
            if (OptionsView.ShowRowGrandTotals && rowFields.Count > 0 && records.Count > 0)
                AddRow(rowFields.Select((f, i) => (object)(i == 0 ? "Grand Total" : "")).ToArray(),
                       ck => ck == null ? records : byCol.TryGetValue(ck, out var items) ? items : null);
            Show(styles, rowFields.Concat(columns.Select(c => c.data)).ToList());
        }

        static object Summarise(IEnumerable<object> values, PivotSummaryType type)
        {
            var present = values.Where(v => v != null && !(v is DBNull)).ToList();
            decimal Num(object v) { try { return Convert.ToDecimal(v); } catch { return 0m; } }
            switch (type)
            {
                case PivotSummaryType.Count: return present.Count;
                case PivotSummaryType.Min: return present.OrderBy(v => v, Comparer<object>.Default).FirstOrDefault();
                case PivotSummaryType.Max: return present.OrderByDescending(v => v, Comparer<object>.Default).FirstOrDefault();
                case PivotSummaryType.Average: return present.Count == 0 ? (object)null : present.Average(Num);
                default: return present.Count == 0 ? (object)null : present.Sum(Num);
            }
        }

        void Show(List<(int row, int col, AppearanceObject a)> styles, List<PivotGridField> headerFields)
        {
            Rows.Clear();
            Columns.Clear();
            foreach (var h in table.Headers) Columns.Add(new DataGridViewTextBoxColumn { HeaderText = h, SortMode = DataGridViewColumnSortMode.NotSortable });
            if (Columns.Count == 0) return;
            for (int i = 0; i < headerFields.Count; i++)
            {
                CustomDrawFieldHeader?.Invoke(this, new PivotCustomDrawFieldHeaderEventArgs(headerFields[i]));
                if (headerFields[i].Appearance.Header.Font != null) Columns[i].HeaderCell.Style.Font = headerFields[i].Appearance.Header.Font;
            }
            foreach (var r in table.Rows) Rows.Add(r.Select(v => v is DateTime d ? (object)d.ToString() : v).ToArray());
            foreach (var (row, col, a) in styles)
            {
                var style = Rows[row].Cells[col].Style;
                if (!a.ForeColor.IsEmpty) style.ForeColor = a.ForeColor;
                if (!a.BackColor.IsEmpty) style.BackColor = a.BackColor;
                if (a.Font != Font) style.Font = a.Font;
            }
        }

        /// <summary>The values of the fields of one area for one record, compared value by value.</summary>
        sealed class Key : IComparable<Key>
        {
            internal readonly object[] Values;
            internal Key(object[] values) { Values = values.Select(v => v is DBNull ? null : v).ToArray(); }
            public override bool Equals(object obj) => obj is Key k && Values.SequenceEqual(k.Values);
            public override int GetHashCode() => Values.Aggregate(17, (h, v) => h * 31 + (v?.GetHashCode() ?? 0));
            public int CompareTo(Key other)
            {
                for (int i = 0; i < Values.Length; i++)
                {
                    object x = Values[i], y = other.Values[i];
                    int c = x == null || y == null ? (x == null ? (y == null ? 0 : -1) : 1)
                        : x.GetType() == y.GetType() && x is IComparable cx ? cx.CompareTo(y)
                        : string.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCulture);
                    if (c != 0) return c;
                }
                return 0;
            }
        }
    }
}
