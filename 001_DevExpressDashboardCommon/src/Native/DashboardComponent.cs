/*
 * Holds property category names and the base contract for dashboard components, which adds a
 * component name, a name and a name-changing event to the standard component and initialization
 * interfaces.
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using System.ComponentModel;
    using System.Resources;
    using DevExpress.Data;
    using DevExpress.Data.Filtering;
    using DevExpress.Data.XtraReports.Wizard.Views;
    using DevExpress.Utils;
    using DevExpress.XtraPrinting;
    using DevExpress.DataAccess.ObjectBinding;
    using DevExpress.Data.Utils;
    using DevExpress.Utils.Design;
    using System.ComponentModel.Design;
    using DevExpress.DataAccess.Native;
    using DevExpress.DataAccess.Sql;
    using DevExpress.DataAccess.Native.Sql;
    using DevExpress.DataAccess.Excel;
    using DevExpress.DataAccess.Native.Excel;
    using DevExpress.DataAccess.Native.Data;
    using DevExpress.DashboardCommon.Native.Serialization;

    /// <summary>
    /// Has no access modifier, so it is internal; each constant's value is spelled exactly like its
    /// member name, e.g. Layout is "Layout".
    /// </summary>
    static class CategoryNames {
        public const string Behavior = "Behavior";
        public const string Data = "Data";
        public const string Connection = "Connection";
        public const string Format = "Format";
        public const string General = "General";
        public const string Interactivity = "Interactivity";
        public const string Layout = "Layout";
        public const string Style = "Style";
        public const string Elements = "Elements";
    }
    /// <summary>
    /// Carries both ComponentName and Name as separate settable strings; NameChanging lets
    /// subscribers see a name change through NameChangingEventArgs.
    /// </summary>
    public interface IDashboardComponent : System.ComponentModel.IComponent, ISupportInitialize, IDisposable {
        string ComponentName { get; set; }
        string Name { get; set; }
        event EventHandler<NameChangingEventArgs> NameChanging;
    }
}
