using System.Collections;

namespace DevExpress.DashboardCommon.DataSourceWizard {
	/// <summary>The choices of the data source wizard's extract pages.</summary>
	public interface IExtractDataSourceModel {
		/// <summary>The component name of the source to extract from.</summary>
		string DataSource { get; }
		string DataMember { get; }
		bool ClearExtractSourceFilter { get; }
		string FileName { get; }
		string FilterOnExtractCreating { get; }
		int NumberOfRows { get; }
		string[] DataFields { get; }
		IEnumerable Parameters { get; }
	}
	public interface IDataSourceInfoService {
		IDashboardDataSource GetDataSource(string componentName);
	}
}
