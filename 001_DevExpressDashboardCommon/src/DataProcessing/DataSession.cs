/*
 * Defines the query a dashboard item builds for its slices, a session that computes those slices
 * in memory over a data source's rows, and the result types that read values back. An item fills a
 * SliceDataQueryBuilder, Build wraps its lists into a SliceDataQuery, DataSession.GetData fills a
 * SliceData keyed by dimension values and measure ActualId, and MultiDimensionalData reads the
 * grand totals and formats them with each measure's SummaryTypeInfo. Grouping in the session and
 * keys in SliceData both turn values into invariant-culture strings joined by U+0001.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using DevExpress.Data;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.Native;
using DevExpress.DataAccess;

namespace DevExpress.DashboardCommon.Native {
	public interface ISliceDataQueryProvider {
		SliceDataQuery GetDataQuery(DataQueryParameters parameters);
	}
}

namespace DevExpress.DashboardCommon {
	public class DataSourceInfo {
		public DataSourceInfo(IDashboardDataSource dataSource, string dataMember) {
			DataSource = dataSource;
			DataMember = dataMember;
		}
		public IDashboardDataSource DataSource { get; }
		public string DataMember { get; }
	}
	public class ParametersProvider {
		public ParametersProvider(IParameter[] parameters) { Parameters = parameters; }
		public IParameter[] Parameters { get; }
	}
	public class DataQueryParameters {
		public DataQueryParameters(ParametersProvider parametersProvider) { ParametersProvider = parametersProvider; }
		public ParametersProvider ParametersProvider { get; }
	}

	/// <summary>One slice: the measures' summaries per distinct combination of the dimensions' values.</summary>
	public class SliceDataQuery {
		internal SliceDataQuery(List<Tuple<List<Dimension>, List<Measure>>> slices, List<Dimension>[] axes, DataQueryParameters parameters) {
			Slices = slices;
			Axes = axes;
			Parameters = parameters;
		}
		public List<Tuple<List<Dimension>, List<Measure>>> Slices { get; }
		/// <summary>The dimensions whose values make the viewer's two axes.</summary>
		public List<Dimension>[] Axes { get; }
		public DataQueryParameters Parameters { get; }
	}
	public class SliceDataQueryBuilder {
		readonly List<Tuple<List<Dimension>, List<Measure>>> slices = new List<Tuple<List<Dimension>, List<Measure>>>();
		public void AddSlice(List<Dimension> dimensions, MeasureCollection measures) {
			// The measures are copied into a new list while the dimension list is kept by
			// reference, so later changes to the caller's dimension list reach the query.
			slices.Add(Tuple.Create(dimensions, measures.ToList()));
		}
		List<Dimension>[] axes = { new List<Dimension>(), new List<Dimension>() };
		public void SetAxes(List<Dimension> axis1, Dimension[] axis2) {
			// Replaces both axes; the second is copied from the array.
			axes = new[] { axis1, axis2.ToList() };
		}
		/// <summary>
		/// Hands over the builder's own lists, so queries built twice from one builder share them.
		/// </summary>
		internal SliceDataQuery Build(DataQueryParameters parameters) { return new SliceDataQuery(slices, axes, parameters); }
	}
	public class MetadataBuilder {
		internal List<Measure> Measures { get; } = new List<Measure>();
		public void AddMeasure(Measure measure) { Measures.Add(measure); }
	}

	/// <summary>Computed summaries, looked up by measure id and the dimensions' values.</summary>
	public class SliceData {
		readonly Dictionary<string, object> values = new Dictionary<string, object>();
		static string Key(string measureId, IEnumerable<object> dimensionValues) {
			// Dimension values come first and the measure id last: Region North with measure
			// DataItem0 gives North, U+0001, DataItem0, and with no dimensions the key is just
			// DataItem0, the grand total.
			return string.Join("\u0001", dimensionValues.Select(v => Convert.ToString(v, CultureInfo.InvariantCulture)).Concat(new[] { measureId }));
		}
		internal void Add(string measureId, IEnumerable<object> dimensionValues, object value) {
			values[Key(measureId, dimensionValues)] = value;
		}
		public object GetValue(string measureId, params object[] dimensionValues) {
			object value;
			// A combination that was never computed yields null rather than throwing.
			return values.TryGetValue(Key(measureId, dimensionValues), out value) ? value : null;
		}
	}

	public class MeasureDescriptor {
		internal MeasureDescriptor(Measure measure, SummaryTypeInfo summaryTypeInfo) {
			Measure = measure;
			SummaryTypeInfo = summaryTypeInfo;
		}
		public string ID { get { return Measure.ActualId; } }
		public Measure Measure { get; }
		public SummaryTypeInfo SummaryTypeInfo { get; }
	}
	public class MeasureValue {
		internal MeasureValue(object value, string displayText) {
			Value = value;
			DisplayText = displayText;
		}
		public object Value { get; }
		public string DisplayText { get; }
	}
	/// <summary>The grand-total values of an item's measures, as the viewer shows them.</summary>
	public class MultiDimensionalData {
		readonly List<MeasureDescriptor> measures;
		readonly SliceData data;
		internal MultiDimensionalData(IEnumerable<MeasureDescriptor> measures, SliceData data) {
			this.measures = measures.ToList();
			this.data = data;
		}
		public MeasureDescriptor GetMeasureDescriptorByID(string id) {
			return measures.FirstOrDefault(m => m.ID == id);
		}
		public MeasureValue GetValue(MeasureDescriptor descriptor) {
			object value = data.GetValue(descriptor.ID);
			// Looks up with no dimension values, so only the grand total is read; a null value
			// formats as an empty string, and the current culture decides the separators.
			return new MeasureValue(value, string.Format(CultureInfo.CurrentCulture, descriptor.SummaryTypeInfo.Format, value));
		}
	}
	public class MultiDimensionalDataProvider {
		public MultiDimensionalDataProvider(DataDashboardItem item, SliceData data, Dashboard dashboard) {
			// The measures come from the item's metadata, so only measures declared in
			// GetMetadataInternal can be read back.
			Data = new MultiDimensionalData(item.GetMeasureDescriptors(), data);
		}
		public MultiDimensionalData Data { get; }
	}
}

namespace DevExpress.DashboardCommon.Server {
	public static class DataManager {
		public static DataSourceModel CreateDataSourceModel(DataSourceInfo dataSourceInfo, IEnumerable<IParameter> parameters) {
			return new DataSourceModel(dataSourceInfo, parameters);
		}
	}
	/// <summary>The data member of a data source, filled with the given parameters unless a query brings its own.</summary>
	public class DataSourceModel {
		internal DataSourceModel(DataSourceInfo dataSourceInfo, IEnumerable<IParameter> parameters) {
			DataSourceInfo = dataSourceInfo;
			Parameters = parameters;
		}
		public DataSourceInfo DataSourceInfo { get; }
		public IEnumerable<IParameter> Parameters { get; }
	}
}

namespace DevExpress.DashboardCommon.DataProcessing {
	public class DataSessionFactory {
		public static DataSessionFactory Default { get; } = new DataSessionFactory();
		/// <summary>
		/// A new session on each request; nothing is pooled.
		/// </summary>
		public DataSession RequestSession(Server.DataSourceModel model) { return new DataSession(model); }
	}
	public class DataQueryResult {
		internal DataQueryResult(SliceData sliceData) { SliceData = sliceData; }
		public SliceData SliceData { get; }
	}
	/// <summary>Computes the summaries a query asks for over the rows of the model's data member.</summary>
	public class DataSession {
		readonly Server.DataSourceModel model;
		internal DataSession(Server.DataSourceModel model) { this.model = model; }
		public DataQueryResult GetData(SliceDataQuery query) {
			IDashboardDataSource dataSource = model.DataSourceInfo.DataSource;
			IParameter[] parameters = query.Parameters?.ParametersProvider.Parameters;
			// The query's parameters are used when it carries at least one; an empty array falls
			// back to the model's, and with neither the source is not filled.
			IEnumerable<IParameter> fillParameters = parameters != null && parameters.Length > 0 ? parameters : model.Parameters;
			// Filling requires the data source to implement IDataComponent; the cast throws
			// otherwise.
			if(fillParameters != null)
				((IDataComponent)dataSource).Fill(fillParameters);
			DataRow[] rows = dataSource.GetData(model.DataSourceInfo.DataMember);
			var result = new SliceData();
			foreach(var slice in query.Slices) {
				// A slice without dimensions is one group of all rows, the grand total; otherwise
				// rows are grouped by their dimension values as invariant strings.
				IEnumerable<IEnumerable<DataRow>> groups = slice.Item1.Count == 0 ? new[] { rows } :
					rows.GroupBy(row => string.Join("\u0001", slice.Item1.Select(d => Convert.ToString(row[d.DataMember], CultureInfo.InvariantCulture))));
				foreach(var group in groups) {
					// Raw values are taken from the group's first row; for the grand total no row
					// is touched, so an empty source still yields totals.
					object[] dimensionValues = slice.Item1.Select(d => group.First()[d.DataMember]).ToArray();
					// Database nulls are dropped before summarizing. With rows North 120, South
					// 80, North 45.5 and a Sum of Amount by Region, the results are 165.5 for
					// North and 80 for South.
					foreach(Measure measure in slice.Item2)
						result.Add(measure.ActualId, dimensionValues, Summarize(group.Select(row => row[measure.DataMember]).Where(v => v != DBNull.Value).ToList(), measure.SummaryType));
				}
			}
			return new DataQueryResult(result);
		}
		static object Summarize(List<object> values, SummaryItemTypeEx summaryType) {
			switch(summaryType) {
				case SummaryItemTypeEx.Count:
					// Counts only the non-null values.
					return values.Count;
				case SummaryItemTypeEx.CountDistinct:
					return values.Distinct().Count();
				case SummaryItemTypeEx.Min:
					// Min and Max compare the boxed values with the default comparer and give null
					// when every value was null.
					return values.Min();
				case SummaryItemTypeEx.Max:
					return values.Max();
				case SummaryItemTypeEx.Average:
					// Null when there are no values, instead of dividing by zero.
					return values.Count == 0 ? (object)null : values.Average(v => Convert.ToDecimal(v));
				default:
					// Sum and any other summary type add the values as decimals, giving 0 when
					// there are none; a value that cannot convert to decimal throws.
					return values.Sum(v => Convert.ToDecimal(v));
			}
		}
	}
}
