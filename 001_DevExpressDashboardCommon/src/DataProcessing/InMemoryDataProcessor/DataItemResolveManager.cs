/*
 * Resolves data item names or models into single-flow operations by searching a stack of resolvers
 * from the most recently added down to the first. A resolver can ask the manager to resolve
 * starting just below its own position, so filter layers can wrap the flow produced by earlier
 * layers. Adding or reordering resolvers clears the caches of the manager and every resolver it
 * holds. When no resolver in range returns a flow, an ArgumentOutOfRangeException is thrown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using DevExpress.DashboardCommon.Native;
namespace DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor {
	/// <summary>
	/// Layered by-name resolver: the later an entry is in byNameResolvers, the higher its priority.
	/// </summary>
	public class DataItemResolveManager : SingleFlowByNameSource {
		List<SingleFlowByNameSource> byNameResolvers = new List<SingleFlowByNameSource>();
		public List<SingleFlowByNameSource> ByNameResolvers { get { return byNameResolvers; } }
		public DataItemResolveManager(AggregateFlowCache aggregateCache) : base(aggregateCache) {
		}
		protected override SingleFlowOperation ResolveCore(string name, FilterContextType filterContextType) {
			return Resolve(name, filterContextType, byNameResolvers.Count - 1);
		}
		public SingleFlowOperation Resolve(string name, FilterContextType filterContextType, SingleFlowByNameSource source) {
			// The search starts one index below source, so a layer only sees earlier layers. If
			// source is not in the list, IndexOf gives -1, the start is -2, and the call throws.
			return Resolve(name, filterContextType, byNameResolvers.IndexOf(source) - 1);
		}
		SingleFlowOperation Resolve(string name, FilterContextType filterContextType, int startIndex) {
			if(startIndex >= 0) {
				// Searches downward from startIndex and returns the first non-null flow. A
				// negative startIndex, including an empty list, skips the loop and throws.
				for(int i = startIndex; i >= 0; i--) {
					SingleFlowOperation result = byNameResolvers[i].Resolve(name, filterContextType);
					if(result != null)
						return result;
				}
			}
			throw new ArgumentOutOfRangeException(name);
		}
		public void Add(SingleFlowByNameSource resolver) {
			byNameResolvers.Add(resolver);
			// A new top layer changes what names resolve to, so cached results must be dropped.
			ClearCache();
		}
		public override SingleFlowOperation GetAnyFlow(FilterContextType filterContextType) {
			return GetAnyFlow(byNameResolvers.Count - 1, filterContextType);
		}
		SingleFlowOperation GetAnyFlow(int startIndex, FilterContextType filterContextType) {
			if(startIndex >= 0) {
				for(int i = startIndex; i >= 0; i--) {
					SingleFlowOperation result = byNameResolvers[i].GetAnyFlow(filterContextType);
					if(result != null)
						return result;
				}
			}
			throw new ArgumentOutOfRangeException();
		}
		public SingleFlowOperation GetAnyFlow(SingleFlowByNameSource resolver, FilterContextType filterContextType) {
			// Same below-the-caller rule as Resolve(name, ..., source).
			return GetAnyFlow(byNameResolvers.IndexOf(resolver) - 1, filterContextType);
		}
		public DataItemResolveManager Clone() {
			DataItemResolveManager result = new DataItemResolveManager(AggregateFlowCache);
			// The clone gets its own list, but it holds the same resolver instances as this
			// manager.
			result.byNameResolvers.AddRange(byNameResolvers);
			return result;
		}
		/// <summary>
		/// Moves an existing resolver to the top of the stack, giving it priority over all others.
		/// If it was absent, it is simply appended.
		/// </summary>
		public void PopUp(SingleFlowByNameSource resolver) {
			byNameResolvers.Remove(resolver);
			byNameResolvers.Add(resolver);
			ClearCache();
		}
		public override void ClearCache() {
			base.ClearCache();
			foreach(var item in byNameResolvers)
				item.ClearCache();
		}
	}
	public class DataItemResolveManager<TDataItemModel> : DataItemResolveManager where TDataItemModel : DataItemModel<TDataItemModel> {
		List<ByDataItemModelFlowSourceBase<TDataItemModel>> byDataItemResolvers = new List<ByDataItemModelFlowSourceBase<TDataItemModel>>();
		public List<ByDataItemModelFlowSourceBase<TDataItemModel>> ByDataItemResolvers { get { return byDataItemResolvers; } }
		public DataItemResolveManager(AggregateFlowCache aggregateCache) : base(aggregateCache) {
		}
		public SingleFlowOperation Resolve(TDataItemModel dataItem, FilterContextType filterContextType) {
			return Resolve(dataItem, filterContextType, byDataItemResolvers.Count - 1);
		}
		public SingleFlowOperation Resolve(TDataItemModel dataItem, FilterContextType filterContextType, ByDataItemModelFlowSourceBase<TDataItemModel> source) {
			return Resolve(dataItem, filterContextType, byDataItemResolvers.IndexOf(source) - 1);
		}
		public SingleFlowOperation Resolve(TDataItemModel dataItem, FilterContextType filterContextType, int startIndex) {
			// Unlike the by-name search, there is no explicit startIndex check. A negative value
			// just skips the loop and throws with the data item's name.
			for(int i = startIndex; i >= 0; i--) {
				SingleFlowOperation result = byDataItemResolvers[i].Resolve(dataItem, filterContextType);
				if(result != null)
					return result;
			}
			throw new ArgumentOutOfRangeException(dataItem.Name);
		}
		public void Add(ByDataItemModelFlowSourceBase<TDataItemModel> resolver) {
			byDataItemResolvers.Add(resolver);
			ClearCache();
		}
		public override void ClearCache() {
			base.ClearCache();
			foreach(var item in byDataItemResolvers)
				item.ClearCache();
		}
		public DataItemResolveManager<TDataItemModel> Clone() {
			DataItemResolveManager<TDataItemModel> result = new DataItemResolveManager<TDataItemModel>(AggregateFlowCache);
			// By-data-item resolvers are rebuilt to point at the clone, since they resolve through
			// their manager. By-name resolvers are shared.
			foreach(var item in ByDataItemResolvers)
				result.ByDataItemResolvers.Add(item.Clone(result));
			result.ByNameResolvers.AddRange(ByNameResolvers);
			return result;
		}
	}
	class DimensionToFlow : ByDataItemModelFlowSourceBase<DimensionModel> {
		public DimensionToFlow(DataItemResolveManager<DimensionModel> manager) : base(manager) { }
		protected override SingleFlowOperation ResolveCore(DimensionModel model, FilterContextType filterContextType) {
			return DataItemModelToFlowHelper.CreateDimensionFlow(model, Manager, filterContextType);
		}
		public override ByDataItemModelFlowSourceBase<DimensionModel> Clone(DataItemResolveManager<DimensionModel> clone) {
			return new DimensionToFlow(clone);
		}
	}
	class MeasureToFlow : ByDataItemModelFlowSourceBase<MeasureModel> {
		public MeasureToFlow(DataItemResolveManager<MeasureModel> manager) : base(manager) { }
		protected override SingleFlowOperation ResolveCore(MeasureModel model, FilterContextType filterContextType) {
			// Only measures with the default unbound mode can be turned into a flow here. Any
			// other mode throws with the mode's name.
			if(model.UnboundMode != ExpressionMode.Default) {
				throw new InvalidOperationException(model.UnboundMode.ToString());
			}
			return DataItemModelToFlowHelper.CreateMeasureFlow(model, false, null, Manager, filterContextType);
		}
		public override ByDataItemModelFlowSourceBase<MeasureModel> Clone(DataItemResolveManager<MeasureModel> clone) {
			return new MeasureToFlow(clone);
		}
	}
	class FilteredSingleFlowSource : SingleFlowByNameSource {
		SingleFlowOperation filter;
		DataItemResolveManager source;
		public FilteredSingleFlowSource(SingleFlowOperation filter, DataItemResolveManager source, AggregateFlowCache aggregateCache) : base(aggregateCache) {
			this.filter = filter;
			this.source = source;
		}
		protected override SingleFlowOperation ResolveCore(string name, FilterContextType filterContextType) {
			// Takes the flow from the layers below this one and restricts it with filter through a
			// Select.
			return new Select(source.Resolve(name, filterContextType, this), filter);
		}
		public override SingleFlowOperation GetAnyFlow(FilterContextType filterContextType) {
			return new Select(source.GetAnyFlow(this, filterContextType), filter);
		}
	}
	class ComplexFilteredSingleFlowSource : SingleFlowByNameSource {
		DataItemResolveManager source;
		List<Tuple<FilterContextType, Func<FilterContextType, SingleFlowOperation>>> actions;
		HashSet<FilterContextType> onResolve = new HashSet<FilterContextType>();
		Dictionary<FilterContextType, List<SingleFlowOperation>> cache = new Dictionary<FilterContextType, List<SingleFlowOperation>>();
		/// <summary>
		/// actions pairs a filter context with a factory that builds a filter flow for the context
		/// it is given.
		/// </summary>
		public ComplexFilteredSingleFlowSource(DataItemResolveManager source, List<Tuple<FilterContextType, Func<FilterContextType, SingleFlowOperation>>> actions, AggregateFlowCache aggregateFlowCache) : base(aggregateFlowCache) {
			this.source = source;
			this.actions = actions;
		}
		protected override SingleFlowOperation ResolveCore(string name, FilterContextType filterContextType) {
			return GetFilter(filterContextType, () => source.Resolve(name, filterContextType, this));
		}
		public override SingleFlowOperation GetAnyFlow(FilterContextType filterContextType) {
			return GetFilter(filterContextType, () => source.GetAnyFlow(this, filterContextType));
		}
		SingleFlowOperation GetFilter(FilterContextType filterContextType, Func<SingleFlowOperation> basic) {
			// The base flow is always fetched fresh. Only the filter list is cached, keyed by
			// filter context.
			SingleFlowOperation result = basic();
			List<SingleFlowOperation> filters;
			if(!cache.TryGetValue(filterContextType, out filters)) {
				filters = new List<SingleFlowOperation>();
				// Only actions whose context is at or below the requested one apply. MasterFilter
				// actions are regrouped under ItemFilter, so they are combined with item filters.
				foreach(var item in actions.Where(a => a.Item1 <= filterContextType)
					.Select(a => a.Item1 == FilterContextType.MasterFilter ? new Tuple<FilterContextType, Func<FilterContextType, SingleFlowOperation>>(FilterContextType.ItemFilter, a.Item2) : a).GroupBy(a => a.Item1)) {
					// onResolve marks groups that are being built. If a factory re-enters
					// resolution for the same group, an exception is thrown instead of recursing
					// without end.
					if(onResolve.Contains(item.Key))
						throw new InvalidOperationException();
					onResolve.Add(item.Key);
					// Each factory receives the requested context if it is lower than the group's
					// key. Otherwise it receives the context one below the key.
					var process = item.Select(a => a.Item2(filterContextType < a.Item1 ? filterContextType : a.Item1 - 1)).ToList();
					if(process.Count > 0) {
						// Several filters in one group are merged into a single Project. Three
						// filters give the expression "[v0] And [v1] And [v2]", with the flows
						// bound in order.
						if(process.Count == 1)
							filters.Add(process[0]);
						else
							filters.Add(process.Count == 0 ? process[0] : new Project(string.Join(" And ", process.Select((c, i) => new StringBuilder().Append("[v").Append(i).Append("]").ToString()).ToArray()), process.ToArray()));
					}
					onResolve.Remove(item.Key);
				}
				cache[filterContextType] = filters;
			}
			// Each cached filter wraps the previous result in another Select, in group order.
			for(int i = 0; i < filters.Count; i++)
				result = new Select(result, filters[i]);
			return result;
		}
	}
}
