/*
 * Three filter element styles; None is 0 and therefore the default value.
 */
namespace DevExpress.DashboardCommon.Native {
    using DevExpress.Data;

    public enum FilterElementTypeDescription { None, Radio, Checked }
}
