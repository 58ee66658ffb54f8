/*
 * Six filter contexts, from DataSource (0, the default) through Expand (5).
 */
namespace DevExpress.DashboardCommon.Native {
    using DevExpress.Data;
    using DevExpress.Data.Filtering;

    public enum FilterContextType { DataSource, ItemFilter, MasterFilter, DrillDown, TopN, Expand }
}
