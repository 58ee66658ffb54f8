/*
 * Range-filter series collection holding SimpleSeries items, with all behavior inherited from its
 * chart series base.
 */
using DevExpress.DashboardCommon.Internal;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.ViewModel;
using DevExpress.DataAccess;

namespace DevExpress.DashboardCommon {
	public class RangeFilterSeriesCollection : ChartSeriesCollectionBase<SimpleSeries> {
		public RangeFilterSeriesCollection() {
		}
	}
}
