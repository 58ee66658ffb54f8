/*
 * Declares contracts used by coloring, charts and data access. Change reporting runs through
 * IChangeService, reached via IColorSchemeContext alongside its loading and change-lock flags. The
 * data set and data row interfaces describe tabular results that can be read by position or by
 * column name. IDashboardDataLoader turns data sources plus parameters into one
 * DataSourceLoadingResult.
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.Design;
    using System.ComponentModel;

    public interface IColorSchemeContext {
        bool Loading { get; }
        bool IsChangeLocked { get; }
        IChangeService ChangeService { get; }
    }
    /// <summary>
    /// Pairs a Changed event with an OnChanged method that takes the same ChangedEventArgs type.
    /// </summary>
    public interface IChangeService {
        event EventHandler<ChangedEventArgs> Changed;
        void OnChanged(ChangedEventArgs e);
    }
    /// <summary>
    /// Members take values in declared order, View being 0 and MapFile 10; inserting a member in
    /// the middle shifts every later value.
    /// </summary>
    public enum ChangeReason { View, Caption, Interactivity, InteractivityCrossDataSource, ClientData, RawData, Coloring, UseGlobalColoring, DashboardItemLoadCompleted, DashboardItemGroup, MapFile }
    public interface IChartAxisContainer {
        bool isReverseRequiredForContinuousScale { get; }
        /// <summary>
        /// Takes a ChangeReason together with an untyped context object.
        /// </summary>
        void OnChanged(ChangeReason reason, object context);
        string GetTitle(bool isSecondary);
    }
    public interface IChartModel {
        ChartLegend Legend { get; }
        bool Rotated { get; set; }
    }
    public interface IColorSchemeProvider {
        ColoringSchemeDefinition GetColoringScheme();
        IList<object[]> GetColoringValues(DevExpress.DashboardCommon.Native.ColorRepositoryKey repositoryKey, IActualParametersProvider parameters);
    }
    /// <summary>
    /// A row is read either by column position or by column name; Index and ListSourceRowIndex are
    /// two separate row numbers.
    /// </summary>
    public interface IDashboardDataRow {
        IDashboardDataSet DataSource { get; }
        int Length { get; }
        int Index { get; }
        int ListSourceRowIndex { get; }
        object this[int index] { get; }
        object this[string columnName] { get; }
        System.Collections.IList ToList();
    }
    /// <summary>
    /// Combines row enumeration, disposal and ITypedList, and offers cell access by row plus column
    /// index or row plus column name.
    /// </summary>
    public interface IDashboardDataSet: IEnumerable<IDashboardDataRow>, IDisposable, ITypedList {
        int GetRowIndex(object value);
        int RowCount { get; }
        IDashboardDataRow this[int index] { get; }
        object this[int rowIndex, int columnIndex] { get; }
        object this[int rowIndex, string columnName] { get; }
        List<string> GetColumnNames();

        event ListChangedEventHandler ListChanged;
    }
    public interface IDashboardDataLoader {
        DataSourceLoadingResult LoadData(IEnumerable<IDashboardDataSource> dataSources, IEnumerable<DevExpress.Data.IParameter> parameters);
    }
}
