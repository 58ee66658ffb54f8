/*
 * Builds extract files from dashboard data sources and applies a wizard model's settings to an
 * extract data source. CreateFileStorageContext carries the options for one build, and its
 * cancellation token lives inside the FileExtractPreprocessingParameters object that is also sent
 * to the wait form. ApplyExtractSourceSettings keeps a private copy of the chosen source, made by
 * an XML round trip in CreateCopy and marked with a "(modified)" suffix. It then hands the
 * remaining model values to ApplyExtractSourceSettingsNoExtractSource, which also fills that copy
 * with the parameters.
 */
using System;
using System.Xml.Linq;
using DevExpress.DataAccess.Native;
using DevExpress.DashboardCommon.DataSourceWizard;
using System.Linq;
#pragma warning disable 0436
using DevExpress.DataAccess.Wizard.Services;
using DevExpress.Data;
using DevExpress.DataAccess;
using System.Collections.Generic;
using DevExpress.DashboardCommon.DataProcessing;
using System.Threading;

namespace DevExpress.DashboardCommon.Native {

	public class CreateFileStorageContext {
		public string FilterString { get; set; }
		public CancellationToken CancellationToken {
			get { return ExtractCreationContext.CancellationToken; }
			set { ExtractCreationContext.CancellationToken = value; }
		}
		public IExceptionHandler ExceptionHandler { get; set; }
		public IDashboardWaitFormActivator WaitFormActivator { get; set; }
		public IEnumerable<IParameter> Parameters { get; set; }
		public int NumberOfRows { get; set; }
		public string[] DataFields { get; set; }
		public FileExtractPreprocessingParameters ExtractCreationContext { get; private set; }
		public CreateFileStorageContext() {
			ExtractCreationContext = new FileExtractPreprocessingParameters();
		}
	}

	public static class ExtractDataSourceHelper {
		#region CreateExtractFile
		/// <summary>
		/// Returns true only when CreateFileStorage finishes without an exception and no
		/// cancellation was requested, and the wait form is closed on both paths.
		/// </summary>
		public static bool CreateExtractFile(string fileName, IDashboardDataSource dataSource, string dataMember,
			CreateFileStorageContext context) {
			if(context.WaitFormActivator != null) {
				context.WaitFormActivator.ShowWaitForm(false, false, false);
				context.WaitFormActivator.SendCommand(ExtractCreationFormCommand.StartTimer, context.ExtractCreationContext);
			}
			try {
				dataSource.CreateFileStorage(dataMember, fileName, context);
				if(context.WaitFormActivator != null) {
					context.WaitFormActivator.CloseWaitForm();
				}
				// If cancellation was requested by the time CreateFileStorage returns, the result
				// is false even though no exception occurred.
				return !context.CancellationToken.IsCancellationRequested;
			} catch(Exception ex) {
				if(context.WaitFormActivator != null) {
					context.WaitFormActivator.CloseWaitForm();
				}
				// Without a handler, the original exception is rethrown with its stack. With a
				// handler, the exception is handed over and the call reports false.
				if(context.ExceptionHandler == null) {
					throw;
				}
				context.ExceptionHandler.HandleException(ex);
				return false;
			}
		}
		#endregion

		#region SerializeDataSource
		public static XElement SerializeDataSource(IDashboardDataSource dataSource) {
			XmlSerializer<IDashboardDataSource> serializer = XmlRepository.DataSourceRepository.GetSerializer(dataSource);
			return serializer.SaveToXml(dataSource);
		}
		#endregion

		#region DeserializeDataSource
		public static IDashboardDataSource DeserializeDataSource(XElement element) {
			XmlSerializer<IDashboardDataSource> serializer = XmlRepository.DataSourceRepository.GetSerializer(element.Name.LocalName);
			return serializer.LoadFromXml(element);
		}
		#endregion

		public static void ApplyExtractSourceSettings(DashboardExtractDataSource dataSource, IExtractDataSourceModel extractModel, IDataSourceInfoService dataSourceInfoService) {
			if (!string.IsNullOrEmpty(extractModel.DataSource)) {
				// The copy is rebuilt only when there is none, when its ComponentName is not the
				// model's source name plus "(modified)", or when the data member changed. For
				// example, a model source sqlSource1 with an existing copy named
				// sqlSource1(modified) and the same member keeps the current copy.
				if (dataSource.ExtractSourceOptions.DataSource == null || 
					extractModel.DataSource + "(modified)" != dataSource.ExtractSourceOptions.DataSource.ComponentName ||
					extractModel.DataMember != dataSource.ExtractSourceOptions.DataMember) {
					dataSource.ExtractSourceOptions.DataMember = extractModel.DataMember;
					dataSource.ExtractSourceOptions.DataSource = CreateCopy(dataSourceInfoService.GetDataSource(extractModel.DataSource), extractModel.DataMember);
					dataSource.ExtractSourceOptions.DataSource.ComponentName += "(modified)";
					dataSource.ExtractSourceOptions.DataSource.Name += "(modified)";
				}
			}
			ApplyExtractSourceSettingsNoExtractSource(dataSource, extractModel);
			// Calculated fields are rebuilt from the copy. Only those bound to the model's data
			// member are kept, and each is recreated with a null data member.
			if (dataSource.ExtractSourceOptions.DataSource != null) {
				if (extractModel.ClearExtractSourceFilter)
					dataSource.ExtractSourceOptions.DataSource.Filter = null;
				dataSource.CalculatedFields.Clear();
				foreach (CalculatedField field in dataSource.ExtractSourceOptions.DataSource.CalculatedFields)
					if (field.DataMember == extractModel.DataMember)
						dataSource.CalculatedFields.Add(new CalculatedField(null, field.FinalExpression, field.Name));
			}
		}
		public static void ApplyExtractSourceSettingsNoExtractSource(DashboardExtractDataSource dataSource, IExtractDataSourceModel extractModel) {
			dataSource.FileName = extractModel.FileName;
			dataSource.ExtractSourceOptions.Filter = extractModel.FilterOnExtractCreating;
			dataSource.ExtractSourceOptions.RowCount = extractModel.NumberOfRows;
			dataSource.ExtractSourceOptions.DataFields = extractModel.DataFields;
			// Every model parameter must be a DashboardParameter, because Cast throws on any other
			// type when AddRange enumerates.
			dataSource.ExtractSourceOptions.Parameters.Clear();
			if (extractModel.Parameters != null) {
				dataSource.ExtractSourceOptions.Parameters.AddRange(extractModel.Parameters.Cast<DashboardParameter>());
				// The copy is filled with the new parameters, or with none when the model has
				// none. An exception from Fill is discarded, and the settings stay applied.
				if (dataSource.ExtractSourceOptions.DataSource != null) {
					try {
						((IDataComponent)dataSource.ExtractSourceOptions.DataSource).Fill(dataSource.ExtractSourceOptions.Parameters);
					} catch {
					}
				}
			} else {
				if (dataSource.ExtractSourceOptions.DataSource != null) {
					try {
						((IDataComponent)dataSource.ExtractSourceOptions.DataSource).Fill(Enumerable.Empty<IParameter>());
					} catch {
					}
				}
			}
		}
		public static IDashboardDataSource CreateCopy(IDashboardDataSource dataSource, string dataMember) {
			if(dataSource == null) {
				return null;
			}
			// Saving and reloading through XML yields a separate instance, so later edits to the
			// copy leave the given data source alone.
			var newDataSource = DeserializeDataSource(dataSource.SaveToXml());
			var sqlDataSource = newDataSource as DashboardSqlDataSource;
			if(sqlDataSource != null) {
				// i advances only when a query is kept, because RemoveAt shifts later items down.
				// With queries A, B, C and member B, A is removed at 0, B is kept, and C is
				// removed at 1, leaving only B.
				for(int i = 0; i < sqlDataSource.Queries.Count; ) {
					if (sqlDataSource.Queries[i].Name != dataMember) {
						sqlDataSource.Queries.RemoveAt(i);
					} else {
						i++;
					}
				}
			}
			return newDataSource;
		}
	}
}
