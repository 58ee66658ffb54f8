/*
 * Declares the node kinds of a data source tree and the services that customize SQL, Excel and
 * extract data sources. Each customization service has a matching registration service whose
 * Register ties a service to one data source and whose Unregister takes only that data source. The
 * wait form activator contracts let a caller hold an activator and send it commands.
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using DevExpress.DashboardCommon.Native.Serialization;
    using DevExpress.DataAccess.Native;
    using DevExpress.DataAccess.Sql;
    using DevExpress.DataAccess.Native.Sql;
    using DevExpress.DataAccess.Excel;
    using DevExpress.DataAccess.Native.Excel;
    using DevExpress.DataAccess.Wizard.Services;

    /// <summary>
    /// Unknown is 0, so an unset DataNodeType is Unknown; the Olap kinds occupy 8 to 16.
    /// </summary>
    public enum DataNodeType {
        Unknown,
        DataSource,
        DataTable,
        DataMember,
        DataField,
        CalculatedFields,
        CalculatedDataField,
        ExpressionFields,
        OlapDataSource,
        OlapMeasureFolder,
        OlapMeasure,
        OlapDimensionFolder,
        OlapDimension,
        OlapKpiFolder,
        OlapKpi,
        OlapFolder,
        OlapHierarchy
    }
    /// <summary>
    /// Extends the connection parameters service and can be given another
    /// IDataConnectionParametersService through SetNativeProvider.
    /// </summary>
    public interface IDashboardSqlCustomizationService: IDataConnectionParametersService {
        IWaitFormActivator CurrentWaitFormActivator { get; set; }
        void SetNativeProvider(IDataConnectionParametersService nativeProvider);
    }
    /// <summary>
    /// Unregister takes only the data source, so the data source alone identifies the registration
    /// to remove.
    /// </summary>
    public interface ICustomSqlDataSourceServiceRegistrationService {
        void Register(IDashboardSqlCustomizationService service, SqlDataSource sqlDataSource);
        void Unregister(SqlDataSource sqlDataSource);
    }
    public interface IDashboardCustomSqlQueryValidator {
        void Validate(ValidateDashboardCustomSqlQueryEventArgs args);
    }
    public interface IDashboardExcelCustomizationService: IExcelOptionsCustomizationService {
        IWaitFormActivator CurrentWaitFormActivator {
            get;
            set;
        }
    }
    public interface ICustomExcelDataSourceServiceRegistrationService {
        void Register(IExcelOptionsCustomizationService service, ExcelDataSource sqlDataSource);
        void Unregister(ExcelDataSource sqlDataSource);
    }
    /// <summary>
    /// Unlike the SQL and Excel services it extends no other interface; Customize receives
    /// BeforeFillExtractEventArgs.
    /// </summary>
    public interface IDashboardExtractCustomizationService {
        DevExpress.DataAccess.Wizard.Services.IWaitFormActivator CurrentWaitFormActivator { get; set; }
        void Customize(BeforeFillExtractEventArgs eventArgs);
    }
    public interface ICustomExtractDataSourceServiceRegistrationService {
        void Register(IDashboardExtractCustomizationService service, DashboardExtractDataSource sqlDataSource);
        void Unregister(DashboardExtractDataSource sqlDataSource);
    }
    /// <summary>
    /// SendCommand accepts any enum as the command and an untyped value.
    /// </summary>
    public interface IDashboardWaitFormActivator: DevExpress.DataAccess.Wizard.Services.IWaitFormActivator {
        void SendCommand(Enum commandType, object value);
    }
}
