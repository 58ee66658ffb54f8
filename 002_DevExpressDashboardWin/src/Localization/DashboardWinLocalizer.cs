/*
 * Maps each string id to its English text; GetString indexes the dictionary directly, so an id
 * missing from the table throws KeyNotFoundException.
 */
using System.Collections.Generic;

namespace DevExpress.DashboardWin.Localization {
	public enum DashboardWinStringId { CreateExtractDataSourceHeaderDescription }
	public static class DashboardWinLocalizer {
		static readonly Dictionary<DashboardWinStringId, string> strings = new Dictionary<DashboardWinStringId, string> {
			{ DashboardWinStringId.CreateExtractDataSourceHeaderDescription, "Create a data extract from an existing data source or load it from a file." },
		};
		public static string GetString(DashboardWinStringId id) { return strings[id]; }
	}
}
