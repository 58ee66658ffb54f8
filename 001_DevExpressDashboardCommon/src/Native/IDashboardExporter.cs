/*
 * Defines export in two forms taking the same mode, data and options: building a report holder, or
 * writing straight into a caller-supplied stream.
 */
namespace DevExpress.DashboardCommon.Native {
    using System.IO;
    using DevExpress.DashboardCommon.Printing;

    public interface IDashboardExporter {
        IReportHolder CreateReportHolder(DashboardExportMode mode, DashboardExportData data, DashboardReportOptions opts);
        void Export(Stream stream, DashboardExportMode mode, DashboardExportData data, DashboardReportOptions opts);
    }
}
