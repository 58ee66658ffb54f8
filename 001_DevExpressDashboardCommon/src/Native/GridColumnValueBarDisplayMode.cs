/*
 * Two display modes for a grid column: Value (0, default) or Bar (1).
 */
namespace DevExpress.DashboardCommon.Native {
    using DevExpress.Utils.Design;

    public enum GridColumnValueBarDisplayMode { Value, Bar }
}
