/*
 * Four modes for the data fields browser, All being 0 and the default.
 */
namespace DevExpress.DashboardCommon.Native {
    using DevExpress.Utils.Design;
    using DevExpress.Data.Utils;

    public enum DataFieldsBrowserDisplayMode { All, Measures, Dimensions, None }
}
