/*
 * Checks how DataItemResolveManager turns data item names and models into flow operations through
 * a stack of layers. A storage layer at the bottom answers with scans, and filter layers above it
 * wrap the result in Select. The newest layer answers first, and results are cached per name and
 * context until ClearCache; all managers here share one AggregateFlowCache. Data source level
 * criteria with aggrdatasource or aggrcontextual are planned into group, aggregate and join flows,
 * cached per criteria and context.
 */
using System;
using System.Collections.Generic;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor;
using DevExpress.DashboardCommon.Native;
using Xunit;
using FilterAction = System.Tuple<DevExpress.DashboardCommon.Native.FilterContextType, System.Func<DevExpress.DashboardCommon.Native.FilterContextType, DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor.SingleFlowOperation>>;

namespace DevExpress.DashboardCommon.Tests {
	/// <summary>The columns of a table, as the flow planner sees stored data.</summary>
	class Columns : List<StorageColumn>, IDataFlowStorage {
		/// <summary>
		/// Each name becomes a column of type object, and the list itself is the storage that scans
		/// read from.
		/// </summary>
		public Columns(params string[] names) {
			foreach(string name in names)
				Add(new StorageColumn(name, typeof(object)));
		}
	}

	public class FlowResolutionTests {
		readonly Columns storage = new Columns("Region", "Amount");
		readonly AggregateFlowCache cache = new AggregateFlowCache();

		T Manager<T>(T manager, params SingleFlowByNameSource[] layers) where T : DataItemResolveManager {
			// The storage layer goes in first, so the layers passed in, and any added later, sit
			// above it and answer first.
			manager.Add(new StorageSingleFlowSource(storage, new SliceModelWrapper(new SliceModel()), new AnyDataMemberResolver(storage), cache));
			foreach(SingleFlowByNameSource layer in layers)
				manager.Add(layer);
			return manager;
		}
		DataItemResolveManager Manager() { return Manager(new DataItemResolveManager(cache)); }
		/// <summary>A layer that filters ItemFilter, MasterFilter and TopN contexts; each filter names the context it was built for.</summary>
		ComplexFilteredSingleFlowSource Filters(DataItemResolveManager manager) {
			// Each filter scan is named after its filter and the context it was built in, so the
			// flow text shows which context each filter saw, such as item@DataSource.
			Func<string, Func<FilterContextType, SingleFlowOperation>> filter = name => context => new Scan(name + "@" + context, storage);
			// Each entry pairs the context a filter belongs to with a factory that builds that
			// filter for the context it is asked in.
			var actions = new List<FilterAction> {
				new FilterAction(FilterContextType.ItemFilter, filter("item")),
				new FilterAction(FilterContextType.MasterFilter, filter("master")),
				new FilterAction(FilterContextType.TopN, filter("top"))
			};
			return new ComplexFilteredSingleFlowSource(manager, actions, cache);
		}

		[Fact]
		public void NameResolvesToScanWrappedByFilterLayers() {
			DataItemResolveManager manager = Manager();
			var scan = Assert.IsType<Scan>(manager.Resolve("Amount", FilterContextType.ItemFilter));
			Assert.Equal(("Amount", storage), (scan.Name, (Columns)scan.Storage));
			manager.Add(new FilteredSingleFlowSource(new Scan("Flag", storage), manager, cache));
			// A filtered layer added on top wraps the resolved scan in Select, with the Flag scan
			// as its condition.
			Assert.Equal("Select(Scan(Amount), Scan(Flag))", manager.Resolve("Amount", FilterContextType.DataSource).ToString());
		}

		[Fact]
		public void FiltersApplyAtOrBelowTheAskedContextBuiltWithoutThemselves() {
			DataItemResolveManager manager = Manager();
			manager.Add(Filters(manager));
			// DataSource takes no filter, and ItemFilter adds the item filter. MasterFilter
			// combines the item and master filters with And in one Project, and Expand adds the
			// TopN filter as a further Select on top. The item and master filters are built in
			// DataSource context, while the TopN filter is built in DrillDown.
			Assert.Equal("Scan(Amount)", manager.Resolve("Amount", FilterContextType.DataSource).ToString());
			Assert.Equal("Select(Scan(Amount), Scan(item@DataSource))", manager.Resolve("Amount", FilterContextType.ItemFilter).ToString());
			Assert.Equal("Select(Scan(Amount), Project('[v0] And [v1]', [Scan(item@DataSource), Scan(master@DataSource)]))",
				manager.Resolve("Amount", FilterContextType.MasterFilter).ToString());
			Assert.Equal("Select(Select(Scan(Amount), Project('[v0] And [v1]', [Scan(item@DataSource), Scan(master@DataSource)])), Scan(top@DrillDown))",
				manager.Resolve("Amount", FilterContextType.Expand).ToString());
		}

		[Fact]
		public void NewestResolverWinsAndCachesLastUntilCleared() {
			var older = new Columns("Amount");
			DataItemResolveManager manager = Manager();
			var first = (StorageSingleFlowSource)manager.ByNameResolvers[0];
			manager.Add(new StorageSingleFlowSource(older, new SliceModelWrapper(new SliceModel()), new AnyDataMemberResolver(older), cache));
			// The later storage layer answers, and the second call returns the cached instance.
			SingleFlowOperation flow = manager.Resolve("Amount", FilterContextType.TopN);
			Assert.Same(older, ((Scan)flow).Storage);
			Assert.Same(flow, manager.Resolve("Amount", FilterContextType.TopN));
			DataItemResolveManager clone = manager.Clone();
			// PopUp puts the first storage layer back in front for this manager only, while the
			// clone made before keeps the older layer answering.
			manager.PopUp(first);
			Assert.Same(storage, ((Scan)manager.Resolve("Amount", FilterContextType.TopN)).Storage);
			Assert.Same(older, ((Scan)clone.Resolve("Amount", FilterContextType.TopN)).Storage);
			Assert.Same(first, clone.ByNameResolvers[0]);
			SingleFlowOperation cached = manager.Resolve("Region", FilterContextType.TopN);
			manager.ClearCache();
			SingleFlowOperation rebuilt = manager.Resolve("Region", FilterContextType.TopN);
			Assert.NotSame(cached, rebuilt);
			// After ClearCache the flow is rebuilt as a new instance that still compares equal to
			// the old one.
			Assert.Equal(cached, rebuilt);
		}

		[Fact]
		public void UnresolvedNameAndFilterCycleThrow() {
			var empty = new DataItemResolveManager(cache);
			// The error's ParamName is the name that could not be resolved; a filtered layer alone
			// cannot answer a name either.
			Assert.Equal("Nope", Assert.Throws<ArgumentOutOfRangeException>(() => empty.Resolve("Nope", FilterContextType.DataSource)).ParamName);
			empty.Add(new FilteredSingleFlowSource(new Scan("Flag", storage), empty, cache));
			Assert.Equal("Nope", Assert.Throws<ArgumentOutOfRangeException>(() => empty.Resolve("Nope", FilterContextType.DataSource)).ParamName);
			DataItemResolveManager manager = Manager();
			// Passing as the third argument a filter layer that was never added to this manager
			// throws ArgumentOutOfRangeException.
			Assert.Throws<ArgumentOutOfRangeException>(() => manager.Resolve("Amount", FilterContextType.DataSource, Filters(manager)));
			var cycle = new List<FilterAction> { new FilterAction(FilterContextType.ItemFilter, context => manager.Resolve("Region", FilterContextType.ItemFilter)) };
			manager.Add(new ComplexFilteredSingleFlowSource(manager, cycle, cache));
			// The filter resolves through the same manager in the same context, so resolving loops
			// back into itself and is stopped with InvalidOperationException.
			Assert.Throws<InvalidOperationException>(() => manager.Resolve("Amount", FilterContextType.ItemFilter));
		}

		[Fact]
		public void DimensionAndMeasureModelsResolveThroughTheirOwnStack() {
			var dimensions = Manager(new DataItemResolveManager<DimensionModel>(cache));
			dimensions.Add(new DimensionToFlow(dimensions));
			Assert.Equal("Scan(Region)", dimensions.Resolve(new DimensionModel("Region", "d0"), FilterContextType.ItemFilter).ToString());
			// Each distinct field in an unbound expression becomes one input, so [Amount] appears
			// twice but maps to v0 both times.
			SingleFlowOperation unbound = dimensions.Resolve(new DimensionModel("", "d1") { UnboundExpression = "[Amount] * 2 + [Amount]" }, FilterContextType.ItemFilter);
			Assert.Equal("Project('[v0] * 2 + [v0]', [Scan(Amount)])", unbound.ToString());
			// A new model with the same id and expression gets the cached flow back.
			Assert.Same(unbound, dimensions.Resolve(new DimensionModel("", "d1") { UnboundExpression = "[Amount] * 2 + [Amount]" }, FilterContextType.ItemFilter));
			var none = new DataItemResolveManager<DimensionModel>(cache);
			// For models, the error's ParamName is the model's id rather than its data member.
			Assert.Equal("d9", Assert.Throws<ArgumentOutOfRangeException>(() => none.Resolve(new DimensionModel("Region", "d9"), FilterContextType.ItemFilter)).ParamName);

			var measures = Manager(new DataItemResolveManager<MeasureModel>(cache));
			measures.Add(Filters(measures));
			measures.Add(new MeasureToFlow(measures));
			Assert.Equal("Select(Scan(Amount), Scan(item@DataSource))", measures.Resolve(new MeasureModel("Amount", "m0"), FilterContextType.ItemFilter).ToString());
			var summary = new MeasureModel(null, "m1") { UnboundExpression = "Sum([Amount])", UnboundMode = ExpressionMode.AggregateFunction };
			// An unbound measure in AggregateFunction mode is not resolved here, and the error
			// message is the mode's name.
			Assert.Equal("AggregateFunction", Assert.Throws<InvalidOperationException>(() => measures.Resolve(summary, FilterContextType.ItemFilter)).Message);
		}

		[Fact]
		public void DataSourceLevelCriteriaPlansAggregatesOncePerCriteriaAndContext() {
			DataItemResolveManager manager = Manager();
			ContextualSingleFlowOperation result = manager.GetDataSourceLevelCriteria("[Amount] / aggrdatasource(Sum([Amount]), [Region])", FilterContextType.ItemFilter);
			// The plan groups Amount by Region and sums it, then joins the sums back onto the rows
			// through their Region. The outer Project divides each Amount by its match.
			Assert.Equal("Project('[v0] / [v1]', [Scan(Amount), Extract(Join([Scan(Region)], [Buffer(Extract(MultiScanBuffer(Group([Scan(Region)])), 0))], "
				+ "[Buffer(Aggregate(Group([Scan(Region)]), Scan(Amount), 'Sum'))]), 0)])", result.Flow.ToString());
			Assert.Null(result.Group);
			// Text that differs only in spacing returns the same cached result, while another
			// context builds a new one. Afterwards the shared cache holds _aggr0 but no _aggr1.
			Assert.Same(result, manager.GetDataSourceLevelCriteria("[Amount]/aggrdatasource( Sum([Amount]),[Region] )", FilterContextType.ItemFilter));
			Assert.NotSame(result, manager.GetDataSourceLevelCriteria("[Amount] / aggrdatasource(Sum([Amount]), [Region])", FilterContextType.MasterFilter));
			Assert.True(cache.ContainsKey("_aggr0"));
			Assert.False(cache.ContainsKey("_aggr1"));
		}

		[Fact]
		public void AggregateContextIsClampedToTheAskedOneAndUseFilterWidensNothing() {
			DataItemResolveManager manager = Manager();
			manager.Add(Filters(manager));
			// usefilter('none') leaves the aggregate unfiltered while the row's Amount still
			// passes the item filter. With no group operand, the aggregate is a grand total joined
			// to every row through a constant 1 key.
			Assert.Equal("Project('[v0] / [v1]', [Select(Scan(Amount), Scan(item@DataSource)), Extract(Join([Project('1', [Scan(Region)])], "
				+ "[Buffer(Project('1', [Aggregate(Group([]), Scan(Amount), 'Sum')]))], [Buffer(Aggregate(Group([]), Scan(Amount), 'Sum'))]), 0)])",
				manager.GetDataSourceLevelCriteria("[Amount] / aggrdatasource(Sum([Amount]), usefilter('none'))", FilterContextType.ItemFilter).Flow.ToString());
			// Asking for TopN from an ItemFilter context gives the same flow as no usefilter at
			// all, so here usefilter does not widen the context.
			Assert.Equal(manager.GetDataSourceLevelCriteria("aggrdatasource(Sum([Amount]))", FilterContextType.ItemFilter).Flow,
				manager.GetDataSourceLevelCriteria("aggrdatasource(Sum([Amount]), usefilter('topn'))", FilterContextType.ItemFilter).Flow);
		}

		[Fact]
		public void ContextualAggregateJoinsOntoTheMeasureGroup() {
			DataItemResolveManager manager = Manager();
			var measureGroup = new GroupContainer(new Group(new SingleFlowOperation[] { new Scan("Region", storage) }), new[] { new DimensionModel("Region", "d0") });
			var measure = new SummaryMeasureFlowSource(new MeasureModel[0], measureGroup, manager, cache);
			ContextualSingleFlowOperation result = manager.GetDataSourceLevelCriteria("aggrcontextual(Sum([Amount]), [Date]) / aggrdatasource(Count([Amount]))", FilterContextType.ItemFilter, measure);
			// The contextual aggregate groups by Date together with the measure group's Region, so
			// both sides read one shared union of Date and Region.
			const string union = "MultiScanBuffer(Group([Scan(Date), Scan(Region)]))";
			Assert.Equal("Project('[v0] / [v1]', [Extract(Join([Extract(" + union + ", 0)], [Buffer(Extract(MultiScanBuffer(Group([Scan(Date)])), 0))], "
				+ "[Buffer(Aggregate(Group([Scan(Date)]), Scan(Amount), 'Sum'))]), 0), Extract(Join([Project('1', [Scan(Region)])], "
				+ "[Buffer(Project('1', [Aggregate(Group([]), Scan(Amount), 'Count')]))], [Buffer(Aggregate(Group([]), Scan(Amount), 'Count'))]), 0)])", result.Flow.ToString());
			// The result's group reads Region at position 1 of that union and keeps the measure
			// group's own dimension list.
			Assert.Equal("Group([Extract(" + union + ", 1)])", result.Group.Group.ToString());
			Assert.Same(measureGroup.Dimensions, result.Group.Dimensions);
		}
	}
}
