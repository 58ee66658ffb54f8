// Stand-in for DevExpress.Data: query parameters and summary kinds.
namespace DevExpress.Data {
	/// <summary>A named query parameter and its value.</summary>
	public partial interface IParameter {
		string Name { get; }
		object Value { get; }
	}
	public enum SummaryItemTypeEx { Sum, Min, Max, Average, Count, CountDistinct }
}
