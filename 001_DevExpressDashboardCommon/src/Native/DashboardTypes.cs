/*
 * Declares event-argument classes, enums, marker interfaces and empty classes across the Native
 * and Printing namespaces. Among the classes, only ChangedEventArgs and NameChangingEventArgs hold
 * data, and each sets its value once in the constructor and exposes it read-only.
 */
using System;

// Types that the interface and enum files name only as types.
namespace DevExpress.DashboardCommon.Native {
	public class ChangedEventArgs : EventArgs {
		public ChangedEventArgs(ChangeReason reason) { Reason = reason; }
		public ChangeReason Reason { get; }
	}
	public class NameChangingEventArgs : EventArgs {
		/// <summary>
		/// DashboardDataSource.Name raises NameChanging with the value about to be stored, before
		/// the field changes.
		/// </summary>
		public NameChangingEventArgs(string newName) { NewName = newName; }
		public string NewName { get; }
	}
	public class ColorRepositoryKey { }
	public class ColorRepository { }
	public class ColoringSchemeDefinition { }
	public class ChartLegend { }
	public class DataSourceLoadingResult { }
	public class DataSourceDataLoadedEventArgs : EventArgs { }
	public class DataSourceCalculatedFieldChangedEventArgs : EventArgs { }
	public class DataSourceCalcFieldCollectionChangedEventArgs : EventArgs { }
	public class FormatRuleCollectionChangedEventArgs : EventArgs { }
	public enum DashboardLayoutGroupOrientation { Horizontal, Vertical }
	public enum FormatConditionAppearanceType { None }
	public interface IStyleSettings { }
	public interface IXmlSerializableElement { }
}
namespace DevExpress.DashboardCommon.Printing {
	public interface IReportHolder { }
	public enum DashboardExportMode { SingleItem, EntireDashboard }
	public class DashboardExportData { }
	public class DashboardReportOptions { }
}
namespace DevExpress.DashboardCommon.Printing.Native { }
namespace DevExpress.DashboardCommon.Native.Serialization { }
namespace DevExpress.DashboardCommon.Fittings { }
namespace DevExpress.DashboardCommon.Internal { }
