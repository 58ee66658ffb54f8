using System;

namespace DevExpress.DashboardCommon.DataSourceWizard {
	public enum ExtractCreationMode { DataSource, File }

	/// <summary>The wizard page that creates an extract from an existing data source or loads one from a file.</summary>
	public interface ICreateExtractDataSourcePageView {
		event EventHandler SelectedDataSourceChanged;
		event EventHandler SelectedDataMemberChanged;
		event EventHandler Changed;
		bool DataMemberEnabled { get; set; }
		string[] DataSourceNames { get; set; }
		int SelectedDataSourceIndex { get; set; }
		string[] DataMembers { get; set; }
		string DataMember { get; set; }
		ExtractCreationMode ExtractCreationMode { get; set; }
		string FileName { get; set; }
	}
}
