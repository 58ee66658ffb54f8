// Stand-in for DevExpress.Data (sort and summary kinds) and DevExpress.XtraGrid.Columns / summary items:
// a grid column names a field of the view's data source and carries its caption, visibility, width,
// display format, sort order and footer summary. Summaries are computed over the view's rows.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None, Ascending, Descending }
    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }

    /// <summary>The view's rows as they stand in the data source, before any filter or sort.</summary>
    public class DataController
    {
        internal DataController(int listSourceRowCount) { ListSourceRowCount = listSourceRowCount; }
        public int ListSourceRowCount { get; }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public enum FilterPopupMode { Default, List, CheckedList, Date, DateSmart, DateAlt, Excel }

    public partial class OptionsColumn
    {
        internal Action Changed;
        bool allowEdit = true, readOnly;
        public bool AllowEdit { get => allowEdit; set { allowEdit = value; Changed?.Invoke(); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(); } }
    }

    public partial class OptionsColumnFilter
    {
        public FilterPopupMode FilterPopupMode { get; set; }
    }

    /// <summary>One column of a view: FieldName picks the data; the rest says how it is shown.</summary>
    public partial class GridColumn : Component
    {
        string caption = "", fieldName = "";
        bool visible = true;
        int width = 75;
        ColumnSortOrder sortOrder;
        RepositoryItem columnEdit;

        public GridColumn()
        {
            OptionsColumn.Changed = Changed;
            SummaryItem.Column = this;
        }
        public ColumnView View { get; internal set; }
        public string Name { get; set; } = "";
        public string FieldName { get => fieldName; set { fieldName = value ?? ""; Changed(); } }
        public string Caption { get => caption; set { caption = value ?? ""; Changed(); } }
        internal string DisplayCaption => caption.Length > 0 ? caption : fieldName;
        public bool Visible { get => visible; set { visible = value; Changed(); } }
        public int Width { get => width; set { width = value; Changed(); } }
        public Type ColumnType { get; internal set; } = typeof(object);
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public GridColumnSummaryItem SummaryItem { get; } = new GridColumnSummaryItem();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public RepositoryItem ColumnEdit { get => columnEdit; set { columnEdit = value; Changed(); } }
        /// <summary>Setting a direction re-sorts the view's rows by this column.</summary>
        public ColumnSortOrder SortOrder
        {
            get => sortOrder;
            set { sortOrder = value; View?.SortChanged(this); }
        }
        void Changed() => View?.ColumnChanged(this);
        public override string ToString() => DisplayCaption;
    }

    /// <summary>A view's columns; Columns("field") finds one by FieldName (Nothing when there is none).</summary>
    public partial class GridColumnCollection : IEnumerable<GridColumn>
    {
        readonly List<GridColumn> items = new List<GridColumn>();
        readonly ColumnView view;
        internal GridColumnCollection(ColumnView view) { this.view = view; }
        public int Count => items.Count;
        public GridColumn this[int index] => items[index];
        public GridColumn this[string fieldName] =>
            items.FirstOrDefault(c => c.FieldName == fieldName)
            ?? items.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public GridColumn Add(GridColumn column)
        {
            if (items.Contains(column)) return column;
            column.View = view;
            items.Add(column);
            view.ColumnsChanged();
            return column;
        }
        public void Clear()
        {
            foreach (var c in items) c.View = null;
            items.Clear();
            view.ColumnsChanged();
        }
        public IEnumerator<GridColumn> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }
}

namespace DevExpress.XtraGrid
{
    /// <summary>A summary of one field over a view's rows (Count, Sum, Min, Max, Average).</summary>
    public partial class GridSummaryItem
    {
        string fieldName;
        public GridSummaryItem() { }
        public GridSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat)
        {
            SummaryType = summaryType; FieldName = fieldName; DisplayFormat = displayFormat ?? "";
        }
        internal GridColumn Column { get; set; }
        public SummaryItemType SummaryType { get; set; } = SummaryItemType.None;
        public string FieldName { get => fieldName ?? Column?.FieldName ?? ""; set => fieldName = value; }
        public string DisplayFormat { get; set; } = "";

        /// <summary>The summary's value over the given rows of the view.</summary>
        internal object Calculate(ColumnView view, IEnumerable<int> rowHandles)
        {
            var values = rowHandles.Select(h => view.GetRowCellValue(h, FieldName)).ToList();
            var present = values.Where(v => v != null && !(v is DBNull)).ToList();
            switch (SummaryType)
            {
                case SummaryItemType.Count: return values.Count;
                case SummaryItemType.Sum: return present.Sum(v => ToDecimal(v));
                case SummaryItemType.Average: return present.Count == 0 ? 0m : present.Average(v => ToDecimal(v));
                case SummaryItemType.Min: return present.OrderBy(v => v, Comparer<object>.Default).FirstOrDefault();
                case SummaryItemType.Max: return present.OrderByDescending(v => v, Comparer<object>.Default).FirstOrDefault();
                default: return null;
            }
        }
        static decimal ToDecimal(object v) { try { return Convert.ToDecimal(v); } catch { return 0m; } }

        internal string GetText(ColumnView view, IEnumerable<int> rowHandles)
        {
            if (SummaryType == SummaryItemType.None || SummaryType == SummaryItemType.Custom) return "";
            var value = Calculate(view, rowHandles);
            if (DisplayFormat.Length > 0) return string.Format(DisplayFormat, value);
            string label = SummaryType == SummaryItemType.Count ? "Count" : SummaryType.ToString();
            return label + " = " + (value is IFormattable f ? f.ToString(SummaryType == SummaryItemType.Average ? "0.##" : null, null) : value?.ToString());
        }
    }

    public partial class GridColumnSummaryItem : GridSummaryItem { }

    public partial class GridGroupSummaryItem : GridSummaryItem
    {
        public GridGroupSummaryItem() { }
        public GridGroupSummaryItem(SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter, string displayFormat)
            : base(summaryType, fieldName, displayFormat) { ShowInGroupColumnFooter = showInGroupColumnFooter; }
        public GridColumn ShowInGroupColumnFooter { get; set; }
    }

    /// <summary>The view's group summaries (kept; the views here have no grouped rows to show them on).</summary>
    public partial class GridGroupSummaryItemCollection : List<GridSummaryItem>
    {
        public void AddRange(GridSummaryItem[] items) => base.AddRange(items);
    }
}
