/*
 * Declares string constants naming dashboard item kinds and the kinds of containers that hold data
 * items.
 */
namespace DevExpress.DashboardCommon.Native {
    using System.Resources;
    using DevExpress.DataAccess;
    using DevExpress.DataAccess.Native.Excel;
    using DevExpress.DataAccess.Native.Sql;
    using DevExpress.Utils.Serializing;
    using DevExpress.Utils.Serializing.Helpers;

    /// <summary>
    /// Each value is its member name in capitals, e.g. ScatterChart is "SCATTERCHART" and Combobox
    /// is "COMBOBOX"; there are nineteen codes.
    /// </summary>
    public static class DashboardItemType {
        public const string Grid = "GRID";
        public const string Chart = "CHART";
        public const string RangeFilter = "RANGEFILTER";
        public const string Pie = "PIE";
        public const string Gauge = "GAUGE";
        public const string Card = "CARD";
        public const string Pivot = "PIVOT";
        public const string Image = "IMAGE";
        public const string BoundImage = "BOUNDIMAGE";
        public const string Text = "TEXT";
        public const string ChoroplethMap = "CHOROPLETHMAP";
        public const string GeoPointMap = "GEOPOINTMAP";
        public const string BubbleMap = "BUBBLEMAP";
        public const string PieMap = "PIEMAP";
        public const string Combobox = "COMBOBOX";
        public const string ListBox = "LISTBOX";
        public const string TreeView = "TREEVIEW";
        public const string Group = "GROUP";
        public const string ScatterChart = "SCATTERCHART";
    }
    /// <summary>
    /// Unlike DashboardItemType, each value keeps the member name's exact mixed case, e.g.
    /// SeriesDimension is "SeriesDimension".
    /// </summary>
    public static class DataItemContainerKind {
        public const string MasterFilterDimension = "MasterFilterDimension";
        public const string Hidden = "Hidden";
        public const string Column = "Column";
        public const string Row = "Row";
        public const string Value = "Value";
        public const string Argument = "Argument";
        public const string Pane = "Pane";
        public const string Series = "Series";
        public const string SeriesDimension = "SeriesDimension";
        public const string Dimension = "Dimension";
        public const string Measure = "Measure";
        public const string GridColumn = "GridColumn";
    }
}
