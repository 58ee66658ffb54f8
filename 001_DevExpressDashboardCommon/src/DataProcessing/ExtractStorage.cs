using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading;
using DevExpress.DashboardCommon.Native;

namespace DevExpress.DashboardCommon.DataProcessing {
	/// <summary>The columns of stored data, in their order within a row.</summary>
	public interface IDataFlowStorage : IEnumerable<StorageColumn> { }

	public class StorageColumn {
		public StorageColumn(string name, Type type) {
			Name = name;
			Type = type;
		}
		public string Name { get; }
		public Type Type { get; }
	}

	public enum PreprocessingStep { Import, Sort, WritingData }
	public class ProgressInfo {
		public PreprocessingStep CurrentStep { get; set; }
		public int CurrentPosition { get; set; }
		public int MaxPosition { get; set; }
	}
	/// <summary>What an extract run shares with its progress form: the cancellation token and the progress.</summary>
	public class FileExtractPreprocessingParameters {
		public CancellationToken CancellationToken { get; set; }
		public ProgressInfo ProgressInfo { get; } = new ProgressInfo();
	}
}

namespace DevExpress.DashboardCommon.DataProcessing.ExtractStorage {
	/// <summary>An extract file: one table with typed columns, kept as a data-set XML document with its schema.</summary>
	public partial class ExtractDataFlowStorage : IDataFlowStorage, IDisposable {
		ExtractDataFlowStorage(DataTable table) { Table = table; }
		public DataTable Table { get; private set; }
		/// <summary>Opens an extract file; throws if the file is missing or is not an extract.</summary>
		public static ExtractDataFlowStorage Create(string fileName) {
			var table = new DataTable();
			table.ReadXml(fileName);
			return new ExtractDataFlowStorage(table);
		}
		public static void Write(string fileName, DataTable table) {
			Write(fileName, table, table.Select(), new CreateFileStorageContext());
		}
		/// <summary>
		/// Writes the rows, keeping the context's data fields (all when none are given) and at most its number of
		/// rows (all when 0). A cancelled run writes nothing.
		/// </summary>
		public static void Write(string fileName, DataTable table, IEnumerable<DataRow> rows, CreateFileStorageContext context) {
			ProgressInfo progress = context.ExtractCreationContext.ProgressInfo;
			string[] fields = context.DataFields != null && context.DataFields.Length > 0 ? context.DataFields
				: table.Columns.Cast<DataColumn>().Select(c => c.ColumnName).ToArray();
			var extract = new DataTable(string.IsNullOrEmpty(table.TableName) ? "Extract" : table.TableName);
			foreach(string field in fields)
				extract.Columns.Add(field, table.Columns[field].DataType);
			progress.CurrentStep = PreprocessingStep.Import;
			foreach(DataRow row in rows) {
				if(context.CancellationToken.IsCancellationRequested)
					return;
				if(context.NumberOfRows > 0 && extract.Rows.Count == context.NumberOfRows)
					break;
				extract.Rows.Add(fields.Select(field => row[field]).ToArray());
				progress.CurrentPosition = extract.Rows.Count;
			}
			progress.CurrentStep = PreprocessingStep.WritingData;
			progress.MaxPosition = extract.Rows.Count;
			extract.WriteXml(fileName, XmlWriteMode.WriteSchema);
		}
		public IEnumerable<object[]> GetRows() {
			return Table.Rows.Cast<DataRow>().Select(row => row.ItemArray);
		}
		public IEnumerator<StorageColumn> GetEnumerator() {
			return Table.Columns.Cast<DataColumn>().Select(c => new StorageColumn(c.ColumnName, c.DataType)).GetEnumerator();
		}
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
		public void Dispose() { Table = null; }
	}
}
