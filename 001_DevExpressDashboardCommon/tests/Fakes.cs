/*
 * Holds test doubles for the extract tests. WaitForm records each call as a string so tests can
 * assert the order of show, commands and close. Handler keeps the exception it was given,
 * DataSources looks sources up by component name, and Data writes sample tables to new temp files.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.IO;
using DevExpress.DashboardCommon;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;
using DevExpress.DashboardCommon.DataSourceWizard;
using DevExpress.DashboardCommon.Native;
using DevExpress.DataAccess.Native;

namespace DevExpress.DashboardCommon.Tests {
	// What a caller hands in: the wait form, the error handler, the wizard's model and the designer's data sources.
	class WaitForm : IDashboardWaitFormActivator {
		public readonly List<string> Log = new List<string>();
		public void ShowWaitForm(bool fadeIn, bool fadeOut, bool useDelay) { Log.Add("show"); }
		public void CloseWaitForm() { Log.Add("close"); }
		/// <summary>
		/// The command's enum name is logged, such as StartTimer, and its value is ignored.
		/// </summary>
		public void SendCommand(Enum command, object value) { Log.Add(command.ToString()); }
	}
	class Handler : IExceptionHandler {
		public Exception Handled;
		/// <summary>
		/// Only the last exception handed in is kept.
		/// </summary>
		public void HandleException(Exception exception) { Handled = exception; }
	}
	class Model : IExtractDataSourceModel {
		public string DataSource { get; set; }
		public string DataMember { get; set; }
		public bool ClearExtractSourceFilter { get; set; }
		public string FileName { get; set; }
		public string FilterOnExtractCreating { get; set; }
		public int NumberOfRows { get; set; }
		public string[] DataFields { get; set; }
		public IEnumerable Parameters { get; set; }
	}
	class DataSources : IDataSourceInfoService {
		public readonly Dictionary<string, IDashboardDataSource> Items = new Dictionary<string, IDashboardDataSource>();
		/// <summary>
		/// An unknown component name throws KeyNotFoundException from the dictionary.
		/// </summary>
		public IDashboardDataSource GetDataSource(string componentName) { return Items[componentName]; }
	}
	static class Data {
		/// <summary>An extract file of four sales rows (Amount 10, 20, 30, 40).</summary>
		public static string SalesFile() {
			var table = new DataTable("Sales");
			table.Columns.Add("Region", typeof(string));
			table.Columns.Add("Amount", typeof(decimal));
			table.Columns.Add("Date", typeof(DateTime));
			table.Rows.Add("North", 10m, new DateTime(2024, 1, 1));
			table.Rows.Add("South", 20m, new DateTime(2024, 2, 1));
			table.Rows.Add("North", 30m, new DateTime(2024, 3, 1));
			table.Rows.Add("East", 40m, new DateTime(2024, 4, 1));
			string file = TempFile();
			ExtractDataFlowStorage.Write(file, table);
			return file;
		}
		/// <summary>
		/// A new GUID per call gives each file its own name, so tests do not share files.
		/// </summary>
		public static string TempFile() { return Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".dat"); }
	}
}
