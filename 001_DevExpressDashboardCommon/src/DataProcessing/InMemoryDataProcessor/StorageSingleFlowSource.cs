/*
 * Produces flows that scan named columns directly from a data flow storage, serving as a base
 * layer beneath filtering resolvers. Also defines a simple holder that pairs a group with its
 * dimensions.
 */
using System.Collections.Generic;
using DevExpress.DashboardCommon.Native;
namespace DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor {
	public class StorageSingleFlowSource : SingleFlowByNameSource {
		readonly IDataFlowStorage storage;
		readonly SliceModelWrapper slice;
		readonly AnyDataMemberResolver anyResolver;
		public StorageSingleFlowSource(IDataFlowStorage storage, SliceModelWrapper slice, AnyDataMemberResolver anyResolver, AggregateFlowCache aggregateCache) : base(aggregateCache) {
			this.storage = storage;
			this.slice = slice;
			this.anyResolver = anyResolver;
		}
		protected override SingleFlowOperation ResolveCore(string name, FilterContextType filterContextType) {
			// Any name maps to a Scan of that column in storage, with no filtering applied.
			return new Scan(name, storage);
		}
		public override SingleFlowOperation GetAnyFlow(FilterContextType filterContextType) {
			// Asks anyResolver for some data member of the slice's model, then resolves it through
			// the ordinary Resolve path.
			return Resolve(anyResolver.GetAnyDataMember(slice.Model), filterContextType);
		}
	}
	/// <summary>
	/// Immutable pairing of a Group with the dimension models it was built from.
	/// </summary>
	public class GroupContainer {
		public Group Group { get; private set; }
		public IEnumerable<DimensionModel> Dimensions { get; private set; }
		public GroupContainer(Group group, IEnumerable<DimensionModel> dimensions) {
			Group = group;
			Dimensions = dimensions;
		}
	}
}
