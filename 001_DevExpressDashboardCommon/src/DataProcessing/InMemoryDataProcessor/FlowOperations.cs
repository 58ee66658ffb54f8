/*
 * Each plan node keeps its constructor arguments as Parts, and CustomOperation derives equality,
 * hashing and text from them, comparing array parts element by element. AggregateFlowCache gives
 * equal flows one shared name, and DataItemModel compares dimension and measure models by data
 * member, name and expression. SummaryLevelProjectCreator rewrites summary calls in an expression
 * into Aggregate nodes referred to as v-columns of a Project, and DataItemModelToFlowHelper
 * chooses between reading a data member and planning an expression. The second namespace holds the
 * row storage that computed slices go into, keyed by column names.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Data.Filtering;
using DevExpress.DashboardCommon.Native;
using DevExpress.PivotGrid.CriteriaVisitors;
using DevExpress.Utils;

// The flow operations that the in-memory processor plans, the data item models and the caches. A plan only
// describes the computation: operations built from equal parts are equal, so caches find a plan built again.
namespace DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor {
	public abstract class CustomOperation : IEquatable<CustomOperation> {
		/// <summary>
		/// Computed once from Parts and then reused, so arrays passed to a constructor must not
		/// change afterwards or equal plans would hash apart.
		/// </summary>
		int? hash;
		/// <summary>What the operation is built from, in constructor order.</summary>
		protected abstract object[] Parts { get; }
		public bool Equals(CustomOperation other) {
			// Equal means same runtime type, same hash and every part equal; the cheap hash test
			// runs before Parts are compared.
			return ReferenceEquals(this, other) || !ReferenceEquals(other, null) && other.GetType() == GetType()
				&& other.GetHashCode() == GetHashCode() && Parts.Zip(other.Parts, Same).All(same => same);
		}
		static bool Same(object a, object b) {
			// Arrays compare element by element, which recurses into nested operations; any other
			// part uses its own Equals.
			return a is Array x && b is Array y ? x.Cast<object>().SequenceEqual(y.Cast<object>()) : Equals(a, b);
		}
		public override bool Equals(object obj) { return Equals(obj as CustomOperation); }
		public override int GetHashCode() {
			// Array parts are flattened into their elements, so a Project over [a, b] hashes a and
			// b alongside the expression.
			return hash ?? (hash = HashcodeHelper.GetCompositeHashCode(Parts.SelectMany(p => p is Array a ? a.Cast<object>() : new[] { p }).ToArray())).Value;
		}
		public static bool operator ==(CustomOperation a, CustomOperation b) { return ReferenceEquals(a, null) ? ReferenceEquals(b, null) : a.Equals(b); }
		public static bool operator !=(CustomOperation a, CustomOperation b) { return !(a == b); }
		/// <summary>
		/// Gives the plan as nested calls, for example Project('[v0] / [v1]', [Aggregate(...),
		/// Aggregate(...)]), with strings quoted and arrays in brackets.
		/// </summary>
		public override string ToString() { return GetType().Name + "(" + string.Join(", ", Parts.Select(Text)) + ")"; }
		static string Text(object part) {
			return part is Array array ? "[" + string.Join(", ", array.Cast<object>().Select(Text)) + "]" : part is string text ? "'" + text + "'" : part.ToString();
		}
	}
	public abstract class SingleFlowOperation : CustomOperation { }
	public abstract class SingleBlockOperation : CustomOperation { }
	public abstract class MultiBlockOperation : CustomOperation { }
	public class Scan : SingleFlowOperation {
		public Scan(string name, IDataFlowStorage storage) { Name = name; Storage = storage; }
		public string Name { get; }
		public IDataFlowStorage Storage { get; }
		protected override object[] Parts { get { return new object[] { Name, Storage }; } }
		/// <summary>
		/// Prints only the name and leaves the storage out, though the storage still counts for
		/// equality.
		/// </summary>
		public override string ToString() { return "Scan(" + Name + ")"; }
	}
	public class Select : SingleFlowOperation {
		public Select(SingleFlowOperation source, SingleFlowOperation filter) { Source = source; Filter = filter; }
		public SingleFlowOperation Source { get; }
		public SingleFlowOperation Filter { get; }
		protected override object[] Parts { get { return new object[] { Source, Filter }; } }
	}
	public class Project : SingleFlowOperation {
		public Project(string expression, SingleFlowOperation[] arguments) { Expression = expression; Arguments = arguments; }
		public string Expression { get; }
		public SingleFlowOperation[] Arguments { get; }
		protected override object[] Parts { get { return new object[] { Expression, Arguments }; } }
	}
	public class ScanBuffer : SingleFlowOperation {
		public ScanBuffer(SingleBlockOperation buffer) { Buffer = buffer; }
		public SingleBlockOperation Buffer { get; }
		protected override object[] Parts { get { return new object[] { Buffer }; } }
	}
	public class Buffer : SingleBlockOperation {
		public Buffer(SingleFlowOperation source) { Source = source; }
		public SingleFlowOperation Source { get; }
		protected override object[] Parts { get { return new object[] { Source }; } }
	}
	public class Extract : SingleFlowOperation {
		public Extract(MultiBlockOperation source, int index) { Source = source; Index = index; }
		public MultiBlockOperation Source { get; }
		public int Index { get; }
		protected override object[] Parts { get { return new object[] { Source, Index }; } }
	}
	/// <summary>One value a group: the summary (Sum, Count, Min, Max, Avg) of the argument's values in the group.</summary>
	public class Aggregate : SingleFlowOperation {
		public Aggregate(Group group, SingleFlowOperation argument, string summaryType) { Group = group; Argument = argument; SummaryType = summaryType; }
		public Group Group { get; }
		public SingleFlowOperation Argument { get; }
		public string SummaryType { get; }
		protected override object[] Parts { get { return new object[] { Group, Argument, SummaryType }; } }
	}
	public class Join : MultiBlockOperation {
		public Join(SingleFlowOperation[] criteria1, SingleBlockOperation[] criteria2, SingleBlockOperation[] dataFlow) {
			Criteria1 = criteria1;
			Criteria2 = criteria2;
			DataFlow = dataFlow;
		}
		public SingleFlowOperation[] Criteria1 { get; }
		public SingleBlockOperation[] Criteria2 { get; }
		public SingleBlockOperation[] DataFlow { get; }
		protected override object[] Parts { get { return new object[] { Criteria1, Criteria2, DataFlow }; } }
	}
	public class Group : CustomOperation {
		public Group(SingleFlowOperation[] dimensions) { Dimensions = dimensions; }
		public SingleFlowOperation[] Dimensions { get; }
		/// <summary>
		/// Exposes the grouping flows as operands; a Group is not itself a flow and is passed to
		/// Aggregate and MultiScanBuffer.
		/// </summary>
		public IEnumerable<SingleFlowOperation> Operands { get { return Dimensions; } }
		protected override object[] Parts { get { return new object[] { Dimensions }; } }
	}
	public class MultiScanBuffer : MultiBlockOperation {
		public MultiScanBuffer(Group group) { Group = group; }
		public Group Group { get; }
		protected override object[] Parts { get { return new object[] { Group }; } }
	}

	/// <summary>Aggregate flows by generated name; an equal flow added again keeps its first name.</summary>
	public class AggregateFlowCache {
		readonly Dictionary<string, ContextualSingleFlowOperation> flows = new Dictionary<string, ContextualSingleFlowOperation>();
		/// <summary>
		/// Throws for an unknown name; TryGetValue is the non-throwing lookup.
		/// </summary>
		public ContextualSingleFlowOperation this[string name] { get { return flows[name]; } }
		public bool ContainsKey(string name) { return flows.ContainsKey(name); }
		public bool TryGetValue(string name, out ContextualSingleFlowOperation flow) { return flows.TryGetValue(name, out flow); }
		public string Add(ContextualSingleFlowOperation flow) {
			// A linear search with Equals, so adding a flow equal to a stored one returns the
			// existing name instead of storing a copy.
			string name = flows.FirstOrDefault(pair => pair.Value.Equals(flow)).Key;
			if(name == null)
				flows[name = "_aggr" + flows.Count] = flow;
			return name;
		}
	}

	public enum ExpressionMode { Default, AggregateFunction }
	/// <summary>A dimension or measure of a query: a data member or an unbound expression, compared by value.</summary>
	public abstract class DataItemModel<T> : IEquatable<T> where T : DataItemModel<T> {
		protected DataItemModel(string dataMember, string name) { DataMember = dataMember; Name = name; }
		public string DataMember { get; }
		public string Name { get; }
		public string UnboundExpression { get; set; }
		public bool Equals(T other) {
			// Compares data member, name and unbound expression; a subclass's own properties, such
			// as MeasureModel.UnboundMode, take no part.
			return other != null && DataMember == other.DataMember && Name == other.Name && UnboundExpression == other.UnboundExpression;
		}
		public override bool Equals(object obj) { return Equals(obj as T); }
		/// <summary>
		/// Built from the same three values as Equals, so equal models hash alike; changing
		/// UnboundExpression of a model used as a dictionary key makes it unfindable.
		/// </summary>
		public override int GetHashCode() { return Tuple.Create(DataMember, Name, UnboundExpression).GetHashCode(); }
	}
	public class DimensionModel : DataItemModel<DimensionModel> {
		public DimensionModel(string dataMember, string name) : base(dataMember, name) { }
	}
	public class MeasureModel : DataItemModel<MeasureModel> {
		public MeasureModel(string dataMember, string name) : base(dataMember, name) { }
		public ExpressionMode UnboundMode { get; set; }
	}
	public class SliceModel {
		public List<DimensionModel> Dimensions { get; } = new List<DimensionModel>();
		public List<MeasureModel> Measures { get; } = new List<MeasureModel>();
	}
	public class SliceModelWrapper {
		public SliceModelWrapper(SliceModel model) { Model = model; }
		public SliceModel Model { get; }
	}
	/// <summary>A data member a slice reads, or the storage's first column when the slice names none.</summary>
	public class AnyDataMemberResolver {
		readonly IDataFlowStorage storage;
		public AnyDataMemberResolver(IDataFlowStorage storage) { this.storage = storage; }
		public string GetAnyDataMember(SliceModel model) {
			// Dimensions are tried before measures and empty names are skipped; with none named,
			// the storage's first column is used, so an empty model over the sales extract gives
			// Region, and a storage without columns makes First throw.
			return model.Dimensions.Select(d => d.DataMember).Concat(model.Measures.Select(m => m.DataMember))
				.FirstOrDefault(m => !string.IsNullOrEmpty(m)) ?? storage.First().Name;
		}
	}
	public class SummaryMeasureFlowSource {
		readonly GroupContainer group;
		/// <summary>
		/// Only the measures and the group are kept; GetGroup returns that group for every summary
		/// planned against this source.
		/// </summary>
		public SummaryMeasureFlowSource(MeasureModel[] measures, GroupContainer group, SingleFlowByNameSource source, AggregateFlowCache aggregateFlowCache) {
			Measures = measures;
			this.group = group;
		}
		public MeasureModel[] Measures { get; }
		public GroupContainer GetGroup() { return group; }
	}
	/// <summary>
	/// Plans a summary-level expression: each summary call such as Sum([Amount]) becomes one value a group of
	/// the measure source (or of the group its argument names), and the rest of the expression is projected
	/// over those values, named v0, v1 and so on.
	/// </summary>
	public class SummaryLevelProjectCreator : CriteriaPatcherBase {
		/// <summary>
		/// Only these five calls are planned as summaries; any other function is left to the base
		/// visitor.
		/// </summary>
		static readonly string[] summaryTypes = { "Sum", "Count", "Min", "Max", "Avg" };
		readonly List<SingleFlowOperation> summaries = new List<SingleFlowOperation>();
		readonly SingleFlowByNameSource source;
		readonly SummaryMeasureFlowSource measureSource;
		readonly FilterContextType filterContextType;
		SummaryLevelProjectCreator(SingleFlowByNameSource source, SummaryMeasureFlowSource measureSource, FilterContextType filterContextType) {
			this.source = source;
			this.measureSource = measureSource;
			this.filterContextType = filterContextType;
		}
		public static ContextualSingleFlowOperation Process(string expression, SingleFlowByNameSource source, SummaryMeasureFlowSource measureSource, FilterContextType filterContextType) {
			var creator = new SummaryLevelProjectCreator(source, measureSource, filterContextType);
			// Parses the expression and lets this visitor replace each recognized summary call,
			// collecting the planned aggregates in summaries.
			CriteriaOperator criteria = creator.Process(CriteriaOperator.Parse(expression));
			// When the whole expression was a single summary, the aggregate is used directly:
			// Sum([Amount]) yields the Aggregate itself, while Sum([Amount]) / Count([Amount])
			// yields Project('[v0] / [v1]') over both aggregates.
			SingleFlowOperation flow = criteria is OperandProperty && creator.summaries.Count == 1 ? creator.summaries[0]
				: DataItemModelToFlowHelper.CreateProject(CriteriaOperator.ToString(criteria), source, filterContextType, creator.summaries.ToArray());
			// The result carries the measure source's group as its context, whatever groups the
			// inner aggregates used.
			return new ContextualSingleFlowOperation(flow) { Group = measureSource.GetGroup() };
		}
		public override CriteriaOperator Visit(FunctionOperator theOperator) {
			string summaryType = summaryTypes.FirstOrDefault(type => BaseCriteriaVisitor.IsCustomFunction(theOperator, type));
			if(summaryType == null)
				return base.Visit(theOperator);
			// Operands[1] is the summed expression, since Operands[0] of a custom function holds
			// its name; it is planned at data-source level against the same measure source.
			ContextualSingleFlowOperation argument = source.GetDataSourceLevelCriteria(CriteriaOperator.ToString(theOperator.Operands[1]), filterContextType, measureSource);
			// An argument that brings its own group is aggregated over that group; otherwise over
			// the measure source's group.
			var summary = new Aggregate((argument.Group ?? measureSource.GetGroup()).Group, argument.Flow, summaryType);
			// Equal aggregates are planned once, so Sum([A]) + Sum([A]) becomes [v0] + [v0] over a
			// single aggregate.
			if(!summaries.Contains(summary))
				summaries.Add(summary);
			// The index is the aggregate's position in summaries, which is also its position among
			// the Project's arguments.
			return new OperandProperty("v" + summaries.IndexOf(summary));
		}
	}
	/// <summary>Plans the flows of data item models and of expressions over fields.</summary>
	public static class DataItemModelToFlowHelper {
		public static SingleFlowOperation CreateDimensionFlow(DimensionModel model, DataItemResolveManager<DimensionModel> manager, FilterContextType filterContextType) {
			return CreateFlow(model, manager, filterContextType, null);
		}
		public static SingleFlowOperation CreateMeasureFlow(MeasureModel model, bool summary, SummaryMeasureFlowSource measureSource, DataItemResolveManager<MeasureModel> manager, FilterContextType filterContextType) {
			// Unlike CreateDimensionFlow, which passes null, the measure source is passed on so
			// summary calls in the expression have a group.
			return CreateFlow(model, manager, filterContextType, measureSource);
		}
		/// <summary>A model with an unbound expression is computed from it; any other reads its data member.</summary>
		static SingleFlowOperation CreateFlow<T>(DataItemModel<T> model, SingleFlowByNameSource source, FilterContextType filterContextType, SummaryMeasureFlowSource measureSource) where T : DataItemModel<T> {
			// An empty or null expression reads the data member through the source; otherwise only
			// the planned expression's flow is kept and its group context is dropped.
			return string.IsNullOrEmpty(model.UnboundExpression) ? source.Resolve(model.DataMember, filterContextType)
				: source.GetDataSourceLevelCriteria(model.UnboundExpression, filterContextType, measureSource).Flow;
		}
		/// <summary>An expression over no flows, such as the constant "1", gets a row for each row of any field.</summary>
		public static SingleFlowOperation CreateProject(string expression, SingleFlowByNameSource source, FilterContextType filterContextType, params SingleFlowOperation[] arguments) {
			// Without arguments the Project gets one flow from GetAnyFlow, so the constant 1
			// becomes Project('1', [that flow]) and still yields a value per row.
			return new Project(expression, arguments.Length > 0 ? arguments : new[] { source.GetAnyFlow(filterContextType) });
		}
	}
}

namespace DevExpress.DashboardCommon.DataProcessing {
	public class StorageValue {
		public static StorageValue CreateUnbound(object value) { return new StorageValue { MaterializedValue = value }; }
		public object MaterializedValue { get; private set; }
	}
	public class StorageRow {
		readonly Dictionary<StorageColumn, StorageValue> values = new Dictionary<StorageColumn, StorageValue>();
		/// <summary>
		/// Reading a column the row has no value for throws; setting adds or replaces.
		/// </summary>
		public StorageValue this[StorageColumn column] {
			get { return values[column]; }
			set { values[column] = value; }
		}
	}
	public class StorageSlice : List<StorageRow> {
		public void AddRow(StorageRow row) { Add(row); }
	}
	/// <summary>Computed rows by the set of columns they are grouped by.</summary>
	public class DataStorage {
		readonly Dictionary<string, StorageColumn> columns = new Dictionary<string, StorageColumn>();
		readonly Dictionary<string, StorageSlice> slices = new Dictionary<string, StorageSlice>();
		/// <summary>
		/// Column names joined in order, so [Region, Year] and [Year, Region] are different slices.
		/// </summary>
		static string Key(StorageColumn[] columns) { return string.Join("\u0001", columns.Select(c => c.Name)); }
		public StorageColumn CreateColumn(string name, bool isKey) {
			StorageColumn column;
			// Returns the existing column for a name already created, so slices and rows share one
			// object per name; new columns are typed object.
			if(!columns.TryGetValue(name, out column))
				columns[name] = column = new StorageColumn(name, typeof(object));
			return column;
		}
		/// <summary>
		/// A column set that already has a slice gets a new empty one in its place.
		/// </summary>
		public StorageSlice CreateSlice(StorageColumn[] columns) { return slices[Key(columns)] = new StorageSlice(); }
		public StorageSlice GetSliceIfExists(StorageColumn[] columns) {
			StorageSlice slice;
			// Null, not an exception, when no slice was created for these columns.
			return slices.TryGetValue(Key(columns), out slice) ? slice : null;
		}
	}
	public class CalculatedSliceData {
		public CalculatedSliceData(DataStorage storage) { Storage = storage; }
		public DataStorage Storage { get; }
	}
}
