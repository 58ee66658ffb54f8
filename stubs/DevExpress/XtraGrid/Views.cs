// Stand-in for DevExpress.XtraGrid.Views.*: the views that keep a grid's columns and rows over its
// DataSource. A view holds the row order (sorted and filtered), the focused row and the cell values;
// the GridControl shows the main view in a Windows Forms DataGridView (see GridControl.cs).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraGrid.Views.Base
{
    public partial class GridCell
    {
        public GridCell(int rowHandle, GridColumn column) { RowHandle = rowHandle; Column = column; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public override bool Equals(object obj) => obj is GridCell c && c.RowHandle == RowHandle && c.Column == Column;
        public override int GetHashCode() => RowHandle ^ (Column?.GetHashCode() ?? 0);
    }

    public partial class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle)
        { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }

    public partial class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prevFocusedColumn, GridColumn focusedColumn)
        { PrevFocusedColumn = prevFocusedColumn; FocusedColumn = focusedColumn; }
        public GridColumn PrevFocusedColumn { get; }
        public GridColumn FocusedColumn { get; }
    }

    public partial class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value)
        { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }

    /// <summary>Base of all views: the owning grid control, update locking and key events.</summary>
    public abstract partial class BaseView : Component, ISupportInitialize
    {
        int updateLock;
        string viewCaption = "";
        public GridControl GridControl { get; set; }
        public string Name { get; set; } = "";
        public string ViewCaption { get => viewCaption; set { viewCaption = value ?? ""; LayoutChanged(); } }
        public event KeyEventHandler KeyDown;
        internal void RaiseKeyDown(KeyEventArgs e) => KeyDown?.Invoke(this, e);
        /// <summary>
        /// Both methods do nothing in this stub, unlike DevExpress, where they bracket the
        /// designer's initialization of the view.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
        public void BeginUpdate() => updateLock++;
        public void EndUpdate()
        {
            if (updateLock > 0 && --updateLock == 0) Refresh();
        }
        internal bool IsLocked => updateLock > 0 || (GridControl?.IsLocked ?? false);
        internal abstract void Refresh();
        internal virtual void LayoutChanged() { }
        /// <summary>Printing is a device: the stand-in sends nothing anywhere.</summary>
        public void Print() { }
    }

    /// <summary>A view with columns and rows over a list (a DataTable's DefaultView, a DataView or any IList).</summary>
    public abstract partial class ColumnView : BaseView
    {
        IList list;
        IBindingList bindingList;
        PropertyDescriptorCollection props;
        List<int> rows = new List<int>();
        int focusedRow = GridControl.InvalidRowHandle;
        GridColumn focusedColumn;
        readonly List<GridColumn> sortColumns = new List<GridColumn>();
        internal readonly Dictionary<GridColumn, string> AutoFilters = new Dictionary<GridColumn, string>();
        internal string FindText = "";

        protected ColumnView() { Columns = new GridColumnCollection(this); }
        public GridColumnCollection Columns { get; }
        /// <summary>The list the rows come from (for a DataTable, its DefaultView).</summary>
        public object DataSource => list;
        public event EventHandler<FocusedRowChangedEventArgs> FocusedRowChanged;
        public event EventHandler<FocusedColumnChangedEventArgs> FocusedColumnChanged;

        internal void SetDataSource(object source, string member)
        {
            BeginUpdate();
            try { Bind(source, member); } finally { EndUpdate(); }
        }
        void Bind(object source, string member)
        {
            if (bindingList != null) bindingList.ListChanged -= OnListChanged;
            list = ResolveList(source, member);
            bindingList = list as IBindingList;
            if (bindingList != null) bindingList.ListChanged += OnListChanged;
            props = list == null ? null : ListBindingHelper.GetListItemProperties(list);
            OnDataSourceChanged();
            focusedRow = GridControl.InvalidRowHandle;
            if (list != null && Columns.Count == 0)
            {
                foreach (PropertyDescriptor pd in props)
                {
                    if (typeof(IList).IsAssignableFrom(pd.PropertyType) && !pd.PropertyType.IsArray) continue;   // child relations (a byte[] picture stays)
                    var caption = (list as DataView)?.Table.Columns[pd.Name]?.Caption ?? pd.DisplayName;
                    Columns.Add(new GridColumn { FieldName = pd.Name, Caption = caption, ColumnType = pd.PropertyType });
                }
            }
            else foreach (var c in Columns) c.ColumnType = Prop(c.FieldName)?.PropertyType ?? typeof(object);
            RefreshRows();
        }

        static IList ResolveList(object source, string member)
        {
            switch (source)
            {
                case null: return null;
                case DataSet ds:
                    var table = string.IsNullOrEmpty(member) ? (ds.Tables.Count > 0 ? ds.Tables[0] : null) : ds.Tables[member];
                    return table?.DefaultView;
                case IListSource ls: return ls.GetList();
                case IList l: return l;
                default: return null;
            }
        }

        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted)
                props = ListBindingHelper.GetListItemProperties(list);
            RefreshRows();
        }

        internal virtual void OnDataSourceChanged() { }
        internal PropertyDescriptor Prop(string field) =>
            string.IsNullOrEmpty(field) || props == null ? null : props.Find(field, false) ?? props.Find(field, true);
        object ValueAt(int listIndex, string field) => Prop(field)?.GetValue(list[listIndex]);
        internal bool IsValidRow(int rowHandle) => rowHandle >= 0 && rowHandle < rows.Count;

        /// <summary>Rebuilds the row order from the list: auto-filter row and find text, then the sort columns.</summary>
        internal void RefreshRows()
        {
            IEnumerable<int> q = Enumerable.Range(0, list?.Count ?? 0);
            foreach (var f in AutoFilters.Where(f => f.Value.Length > 0 && Columns.Contains(f.Key)))
                q = q.Where(i => Text(f.Key, i).IndexOf(f.Value, StringComparison.OrdinalIgnoreCase) >= 0);
            if (FindText.Length > 0)
                q = q.Where(i => Columns.Any(c => c.Visible && Text(c, i).IndexOf(FindText, StringComparison.OrdinalIgnoreCase) >= 0));
            IOrderedEnumerable<int> sorted = null;
            foreach (var c in sortColumns.Where(c => c.SortOrder != ColumnSortOrder.None && Columns.Contains(c)))
            {
                Func<int, object> key = i => ValueAt(i, c.FieldName);
                bool asc = c.SortOrder == ColumnSortOrder.Ascending;
                sorted = sorted == null ? (asc ? q.OrderBy(key, ValueComparer.Instance) : q.OrderByDescending(key, ValueComparer.Instance))
                                        : (asc ? sorted.ThenBy(key, ValueComparer.Instance) : sorted.ThenByDescending(key, ValueComparer.Instance));
            }
            rows = (sorted ?? q).ToList();
            OnRowsChanged();
            SetFocusedRow(rows.Count == 0 ? GridControl.InvalidRowHandle
                : focusedRow < 0 ? 0 : Math.Min(focusedRow, rows.Count - 1), true);
        }
        string Text(GridColumn c, int listIndex) => c.DisplayFormat.GetDisplayText(ValueAt(listIndex, c.FieldName));

        internal void SortChanged(GridColumn column)
        {
            sortColumns.Remove(column);
            if (column.SortOrder != ColumnSortOrder.None) sortColumns.Add(column);
            RefreshRows();
            ColumnChanged(column);
        }
        internal void ClearSortingExcept(GridColumn keep)
        {
            foreach (var c in sortColumns.Where(c => c != keep).ToList()) c.SortOrder = ColumnSortOrder.None;
        }

        internal virtual void OnRowsChanged() { }
        internal virtual void ColumnsChanged()
        {
            foreach (var c in AutoFilters.Keys.Where(c => !Columns.Contains(c)).ToList()) AutoFilters.Remove(c);
            sortColumns.RemoveAll(c => !Columns.Contains(c));
            if (focusedColumn != null && !Columns.Contains(focusedColumn)) focusedColumn = null;
        }
        internal virtual void ColumnChanged(GridColumn column) { }
        internal virtual void FocusChanged() { }

        public int RowCount => rows.Count;
        public int DataRowCount => rows.Count;
        internal IEnumerable<int> RowHandles => Enumerable.Range(0, rows.Count);

        public int FocusedRowHandle
        {
            get => focusedRow;
            set => SetFocusedRow(rows.Count == 0 ? GridControl.InvalidRowHandle : Math.Max(0, Math.Min(value, rows.Count - 1)), false);
        }
        internal void SetFocusedRow(int rowHandle, bool fromRefresh)
        {
            if (rowHandle == focusedRow) { if (fromRefresh) FocusChanged(); return; }
            int prev = focusedRow;
            focusedRow = rowHandle;
            FocusChanged();
            FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, rowHandle));
        }

        public GridColumn FocusedColumn
        {
            get => focusedColumn;
            set
            {
                if (value == focusedColumn) return;
                var prev = focusedColumn;
                focusedColumn = value;
                FocusChanged();
                FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(prev, value));
            }
        }

        /// <summary>Cell value by row handle; Nothing for an invalid row or an unknown field, DBNull for a null cell.</summary>
        public object GetRowCellValue(int rowHandle, string fieldName) =>
            IsValidRow(rowHandle) ? ValueAt(rows[rowHandle], fieldName) : null;
        public object GetRowCellValue(int rowHandle, GridColumn column) =>
            column == null ? null : GetRowCellValue(rowHandle, column.FieldName);
        /// <summary>Cell value by index in the data source, whether or not a filter hides the row.</summary>
        public object GetListSourceRowCellValue(int listSourceRowIndex, string fieldName) =>
            listSourceRowIndex >= 0 && listSourceRowIndex < (list?.Count ?? 0) ? ValueAt(listSourceRowIndex, fieldName) : null;
        public DataController DataController => new DataController(list?.Count ?? 0);
        public string GetRowCellDisplayText(int rowHandle, GridColumn column) =>
            column == null ? "" : column.DisplayFormat.GetDisplayText(GetRowCellValue(rowHandle, column));
        public string GetRowCellDisplayText(int rowHandle, string fieldName) => GetRowCellDisplayText(rowHandle, Columns[fieldName]);
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(focusedRow, fieldName);
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(focusedRow, column);
        internal object GetRow(int rowHandle) => IsValidRow(rowHandle) ? list[rows[rowHandle]] : null;
        public int GetDataSourceRowIndex(int rowHandle) => IsValidRow(rowHandle) ? rows[rowHandle] : GridControl.InvalidRowHandle;

        /// <summary>Writes a value into the data source row behind the handle.</summary>
        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            var pd = Prop(fieldName);
            if (pd == null || !IsValidRow(rowHandle) || pd.IsReadOnly) return;
            var item = list[rows[rowHandle]];
            pd.SetValue(item, value ?? (item is DataRowView ? DBNull.Value : null));
            (item as IEditableObject)?.EndEdit();
            if (bindingList == null) RefreshRows();
        }
        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            if (column != null) SetRowCellValue(rowHandle, column.FieldName, value);
        }

        /// <summary>Adds an empty row to the data source (the grid's new-item row); returns its handle.</summary>
        internal int AddNewRow()
        {
            if (bindingList == null || !bindingList.AllowNew) return GridControl.InvalidRowHandle;
            var item = bindingList.AddNew();
            (item as IEditableObject)?.EndEdit();
            RefreshRows();
            int index = list.IndexOf(item);
            return rows.IndexOf(index < 0 ? list.Count - 1 : index);
        }

        public void DeleteRow(int rowHandle)
        {
            if (!IsValidRow(rowHandle) || list.IsReadOnly || list.IsFixedSize) return;
            list.RemoveAt(rows[rowHandle]);
            if (bindingList == null) RefreshRows();
        }

        /// <summary>Display text of the visible columns row by row, numbers and flags kept as values, for the exports.</summary>
        internal ExportTable GetExportTable()
        {
            var cols = Columns.Where(c => c.Visible).ToList();
            var table = new ExportTable { Headers = cols.Select(c => c.DisplayCaption).ToArray() };
            foreach (int h in RowHandles)
                table.Rows.Add(cols.Select(c => ExportTable.Cell(GetRowCellValue(h, c), c.DisplayFormat)).ToArray());
            return table;
        }
        public void ExportToXls(string filePath) => GetExportTable().WriteXls(filePath, false);
        public void ExportToXlsx(string filePath) => GetExportTable().WriteXls(filePath, true);
        public void ExportToPdf(string filePath) => GetExportTable().WritePdf(filePath, ViewCaption);
        public void ExportToCsv(string filePath) => GetExportTable().WriteText(filePath, ",");
        public void ExportToText(string filePath) => GetExportTable().WriteText(filePath, "\t");

        /// <summary>Orders cell values: nulls first, then by value where the types agree, else by text.</summary>
        sealed class ValueComparer : IComparer<object>
        {
            internal static readonly ValueComparer Instance = new ValueComparer();
            public int Compare(object x, object y)
            {
                bool nx = x == null || x is DBNull, ny = y == null || y is DBNull;
                if (nx || ny) return nx == ny ? 0 : nx ? -1 : 1;
                if (x.GetType() == y.GetType() && x is IComparable cx) return cx.CompareTo(y);
                return string.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCulture);
            }
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum GroupFooterShowMode { Hidden, VisibleIfExpanded, VisibleAlways }
    public enum DrawFocusRectStyle { None, CellFocus, RowFocus, RowFullFocus }

    /// <summary>What the grid shows; headers, footer, auto width, filter row, indicator and caption show in the control.</summary>
    public partial class GridOptionsView
    {
        internal Action Changed;
        bool showColumnHeaders = true, showFooter, columnAutoWidth = true, showAutoFilterRow, showIndicator = true,
             showViewCaption, evenRow, oddRow;
        void Set(ref bool field, bool value) { field = value; Changed?.Invoke(); }
        public bool ShowColumnHeaders { get => showColumnHeaders; set => Set(ref showColumnHeaders, value); }
        public bool ShowFooter { get => showFooter; set => Set(ref showFooter, value); }
        public bool ColumnAutoWidth { get => columnAutoWidth; set => Set(ref columnAutoWidth, value); }
        public bool ShowAutoFilterRow { get => showAutoFilterRow; set => Set(ref showAutoFilterRow, value); }
        public bool ShowIndicator { get => showIndicator; set => Set(ref showIndicator, value); }
        public bool ShowViewCaption { get => showViewCaption; set => Set(ref showViewCaption, value); }
        public bool EnableAppearanceEvenRow { get => evenRow; set => Set(ref evenRow, value); }
        public bool EnableAppearanceOddRow { get => oddRow; set => Set(ref oddRow, value); }
        /// <summary>
        /// ShowGroupPanel, ShowGroupedColumns and ShowGroupPanelColumnsAsSingleRow are only stored
        /// here and change nothing on screen, because these views never group rows, unlike
        /// DevExpress, which shows a group panel above the grid.
        /// </summary>
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowGroupedColumns { get; set; }
        public bool ShowGroupPanelColumnsAsSingleRow { get; set; }
        public DefaultBoolean ShowPreviewRowLines { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public virtual bool RowAutoHeight { get; set; }
    }

    public partial class GridOptionsBehavior
    {
        internal Action Changed;
        bool editable = true, readOnly;
        DefaultBoolean allowAddRows = DefaultBoolean.Default;
        public bool Editable { get => editable; set { editable = value; Changed?.Invoke(); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(); } }
        public DefaultBoolean AllowAddRows { get => allowAddRows; set { allowAddRows = value; Changed?.Invoke(); } }
    }

    public partial class GridOptionsSelection
    {
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
    }

    public partial class GridOptionsFind
    {
        internal Action Changed;
        bool alwaysVisible;
        /// <summary>Shows the find box above the grid; its text keeps the rows that contain it.</summary>
        public bool AlwaysVisible { get => alwaysVisible; set { alwaysVisible = value; Changed?.Invoke(); } }
    }

    public partial class GridOptionsMenu { public bool ShowConditionalFormattingItem { get; set; } }

    public partial class GridOptionsCustomization
    {
        public bool AllowSort { get; set; } = true;
        /// <summary>
        /// AllowGroup is only stored, since rows are never grouped in this stub, unlike DevExpress,
        /// where it lets the user group by dragging a column.
        /// </summary>
        public bool AllowGroup { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
    }

    public partial class GridViewAppearances
    {
        internal GridViewAppearances(Action changed)
        {
            foreach (var a in new[] { Row, HeaderPanel, FooterPanel, GroupFooter, ViewCaption }) a.Changed += (s, e) => changed();
        }
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject FooterPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupFooter { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
    }

    public partial class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, AppearanceObject appearance, object cellValue)
        { RowHandle = rowHandle; Column = column; Appearance = appearance; CellValue = cellValue; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; }
        public object CellValue { get; }
    }

    public partial class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
        public bool HighPriority { get; set; }
    }

    public partial class RowClickEventArgs : MouseEventArgs
    {
        public RowClickEventArgs(int rowHandle, MouseButtons button, int clicks, int x, int y) : base(button, clicks, x, y, 0)
        { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public bool Handled { get; set; }
    }

    public partial class CustomRowCellEditEventArgs : EventArgs
    {
        public CustomRowCellEditEventArgs(int rowHandle, GridColumn column, RepositoryItem repositoryItem)
        { RowHandle = rowHandle; Column = column; RepositoryItem = repositoryItem; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public RepositoryItem RepositoryItem { get; set; }
    }

    /// <summary>The table view: options, appearances, row and cell events, footer summaries and master-detail rows.</summary>
    public partial class GridView : ColumnView
    {
        readonly Dictionary<int, GridView> details = new Dictionary<int, GridView>();
        int rowHeight = -1;

        public GridView()
        {
            Appearance = new GridViewAppearances(LayoutChanged);
            OptionsView.Changed = LayoutChanged;
            OptionsBehavior.Changed = LayoutChanged;
            OptionsFind.Changed = LayoutChanged;
        }
        public GridView(GridControl gridControl) : this() { GridControl = gridControl; }

        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsFind OptionsFind { get; } = new GridOptionsFind();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridViewAppearances Appearance { get; }
        public GridViewAppearances AppearancePrint { get; } = new GridViewAppearances(() => { });
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public int RowHeight { get => rowHeight; set { rowHeight = value; LayoutChanged(); } }

        public event EventHandler<RowCellStyleEventArgs> RowCellStyle;
        public event EventHandler<RowStyleEventArgs> RowStyle;
        public event EventHandler<RowClickEventArgs> RowClick;
        public event EventHandler<CellValueChangedEventArgs> CellValueChanging;
        public event EventHandler<BaseContainerValidateEditorEventArgs> ValidatingEditor;
        public event EventHandler<CustomRowCellEditEventArgs> CustomRowCellEditForEditing;

        internal GridHost Host { get; set; }
        internal bool HasStyleHandlers => RowCellStyle != null || RowStyle != null;
        internal void RaiseRowStyle(RowStyleEventArgs e) => RowStyle?.Invoke(this, e);
        internal void RaiseRowCellStyle(RowCellStyleEventArgs e) => RowCellStyle?.Invoke(this, e);
        internal void RaiseRowClick(RowClickEventArgs e) => RowClick?.Invoke(this, e);
        internal void RaiseCellValueChanging(CellValueChangedEventArgs e) => CellValueChanging?.Invoke(this, e);
        internal void RaiseValidatingEditor(BaseContainerValidateEditorEventArgs e) => ValidatingEditor?.Invoke(this, e);
        internal RepositoryItem RaiseCustomRowCellEdit(int rowHandle, GridColumn column)
        {
            var e = new CustomRowCellEditEventArgs(rowHandle, column, column.ColumnEdit);
            CustomRowCellEditForEditing?.Invoke(this, e);
            return e.RepositoryItem;
        }

        /// <summary>Whether the user may change the column's cells (view and column options together).</summary>
        internal bool CanEdit(GridColumn c) =>
            OptionsBehavior.Editable && !OptionsBehavior.ReadOnly && c.OptionsColumn.AllowEdit && !c.OptionsColumn.ReadOnly;
        internal bool AllowsNewRow => OptionsBehavior.AllowAddRows == DefaultBoolean.True && OptionsBehavior.Editable && !OptionsBehavior.ReadOnly;

        /// <summary>The footer text of a column: its summary over the view's rows.</summary>
        internal string GetFooterText(GridColumn c) => c.SummaryItem.GetText(this, RowHandles);

        internal override void Refresh() { if (!IsLocked) Host?.Rebuild(); GridControl?.ViewLayoutChanged(this); }
        internal override void LayoutChanged() { if (!IsLocked) Host?.ApplyOptions(); GridControl?.ViewLayoutChanged(this); }
        internal override void ColumnsChanged() { base.ColumnsChanged(); Refresh(); }
        internal override void ColumnChanged(GridColumn column) { if (!IsLocked) Host?.ApplyColumn(column); GridControl?.ViewLayoutChanged(this); }
        internal override void OnRowsChanged() { if (!IsLocked) Host?.SyncRows(); GridControl?.ViewLayoutChanged(this); }
        internal override void FocusChanged() { if (!IsLocked) Host?.SyncFocus(); GridControl?.ShowDetail(); }

        public void BestFitColumns() => BestFitColumns(false);
        /// <summary>
        /// The fitAllRows argument is ignored here, and every call fits the same way through the
        /// host, unlike DevExpress, where true measures all rows and false measures only the rows
        /// on screen.
        /// </summary>
        public void BestFitColumns(bool fitAllRows) { if (!IsLocked) Host?.BestFit(); }
        /// <summary>The views here never group rows, so there are no group rows to expand or collapse.</summary>
        public void ExpandAllGroups() { }
        public void CollapseAllGroups() { }
        /// <summary>Ends the editing of the focused cell, writing its value into the data source.</summary>
        public void UpdateCurrentRow() => Host?.EndEdit();
        public void RefreshRowCell(int rowHandle, GridColumn column) => Host?.InvalidateRowCell(rowHandle, column);

        /// <summary>Where the rows now stand on screen (empty while the view is not shown).</summary>
        public GridViewInfo GetViewInfo() => new GridViewInfo(Host == null ? new List<GridRowInfo>() : Host.VisibleRows());

        // ---- master-detail: a row of a DataTable with child relations expands into a detail view of its child rows
        DataRelationCollection Relations => (DataSource as DataView)?.Table.ChildRelations;
        internal bool HasRelations => Relations?.Count > 0;
        public bool IsMasterRow(int rowHandle) => IsValidRow(rowHandle) && HasRelations;
        public bool GetMasterRowExpanded(int rowHandle) => details.ContainsKey(GetDataSourceRowIndex(rowHandle));
        /// <summary>
        /// Only the first child relation (Relations[0]) is ever expanded here, unlike DevExpress,
        /// where a master row can open a detail view for any of its relations.
        /// </summary>
        public void SetMasterRowExpanded(int rowHandle, bool expanded)
        {
            if (!IsMasterRow(rowHandle) || expanded == GetMasterRowExpanded(rowHandle)) return;
            int index = GetDataSourceRowIndex(rowHandle);
            if (expanded)
            {
                var detail = new GridView { GridControl = GridControl, Name = Relations[0].RelationName };
                detail.SetDataSource(((DataRowView)GetRow(rowHandle)).CreateChildView(Relations[0]), null);
                details[index] = detail;
                GridControl?.RaiseViewRegistered(detail);
            }
            else details.Remove(index);
            Host?.InvalidateRowCell(rowHandle, null);
            GridControl?.ShowDetail();
        }
        /// <summary>The detail view of an expanded master row; Nothing while it is collapsed.</summary>
        public BaseView GetDetailView(int rowHandle, int relationIndex) =>
            relationIndex == 0 && details.TryGetValue(GetDataSourceRowIndex(rowHandle), out var v) ? v : null;
        internal override void OnDataSourceChanged() => details.Clear();
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public partial class GridRowInfo
    {
        internal GridRowInfo(int rowHandle, Rectangle bounds) { RowHandle = rowHandle; Bounds = bounds; }
        public int RowHandle { get; }
        public Rectangle Bounds { get; }
    }
    public partial class GridDataRowInfo : GridRowInfo
    {
        internal GridDataRowInfo(int rowHandle, Rectangle bounds) : base(rowHandle, bounds) { }
    }
    public partial class GridViewInfo
    {
        internal GridViewInfo(List<GridRowInfo> rows) { RowsInfo = rows; }
        public List<GridRowInfo> RowsInfo { get; }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public partial class BandedGridColumn : GridColumn
    {
        public GridBand OwnerBand { get; internal set; }
    }

    /// <summary>A band groups columns under one header; its columns belong to the view's Columns in the order added.</summary>
    public partial class GridBand
    {
        public GridBand() { Columns = new GridBandColumnCollection(this); }
        internal BandedGridView View { get; set; }
        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public int MinWidth { get; set; }
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject { Font = Control.DefaultFont };
        public GridBandColumnCollection Columns { get; }
    }

    public partial class GridBandColumnCollection : IEnumerable<BandedGridColumn>
    {
        readonly List<BandedGridColumn> items = new List<BandedGridColumn>();
        readonly GridBand band;
        internal GridBandColumnCollection(GridBand band) { this.band = band; }
        public int Count => items.Count;
        public BandedGridColumn this[int index] => items[index];
        public void Add(BandedGridColumn column)
        {
            items.Add(column);
            column.OwnerBand = band;
            band.View?.Columns.Add(column);
        }
        public IEnumerator<BandedGridColumn> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    public partial class GridBandCollection : IEnumerable<GridBand>
    {
        readonly List<GridBand> items = new List<GridBand>();
        readonly BandedGridView view;
        internal GridBandCollection(BandedGridView view) { this.view = view; }
        public int Count => items.Count;
        public GridBand this[int index] => items[index];
        public GridBand Add(GridBand band)
        {
            items.Add(band);
            band.View = view;
            foreach (var c in band.Columns) view.Columns.Add(c);
            return band;
        }
        public void Clear() { foreach (var b in items) b.View = null; items.Clear(); }
        public IEnumerator<GridBand> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    public partial class BandedGridView : GridView
    {
        public BandedGridView() { Bands = new GridBandCollection(this); }
        public GridBandCollection Bands { get; }
    }
}
