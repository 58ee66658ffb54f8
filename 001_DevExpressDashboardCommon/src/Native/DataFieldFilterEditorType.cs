/*
 * Three filter editor kinds for a data field: Text (0), ComboBox (1) and DateTime (2).
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using DevExpress.Data.Filtering.Helpers;
    using DevExpress.Utils.Design;
    using DevExpress.Data.Filtering;
    using DevExpress.DataAccess.Native.Data;
    public enum DataFieldFilterEditorType { Text, ComboBox, DateTime }
}
