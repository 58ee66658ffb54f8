/*
 * Declares the handler signature for a data-loaded event and the outcomes of loading data.
 */
namespace DevExpress.DashboardCommon.Native {
    using DevExpress.Data;
    using DevExpress.Data.Filtering;
    using DevExpress.DataAccess.Native.Data;
    using DevExpress.DataAccess;
    
    public delegate void DataSourceDataLoadedEventHandler(object sender, DataSourceDataLoadedEventArgs args);

    /// <summary>
    /// Success is 0 and thus the default; the other three are distinct unsuccessful outcomes.
    /// </summary>
    public enum DataSourceLoadingResultType {
        Success,
        Aborted,
        OutOfMemory,
        Errors        
    }
}
