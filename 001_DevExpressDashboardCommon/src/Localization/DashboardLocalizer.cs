/*
 * Maps each DashboardStringId to a fixed English string through a static dictionary, and defines a
 * description attribute whose description is its key.
 */
using System.Collections.Generic;
using System.ComponentModel;

namespace DevExpress.DashboardCommon.Localization {
	public enum DashboardStringId { DefaultNameTextBoxItem, DescriptionValues, DescriptionItemValue }
	public static class DashboardLocalizer {
		static readonly Dictionary<DashboardStringId, string> strings = new Dictionary<DashboardStringId, string> {
			{ DashboardStringId.DefaultNameTextBoxItem, "Text Box" },
			{ DashboardStringId.DescriptionValues, "Values" },
			{ DashboardStringId.DescriptionItemValue, "Value" },
		};
		/// <summary>
		/// The indexer throws KeyNotFoundException for any id without an entry; each of the three
		/// current ids has one.
		/// </summary>
		public static string GetString(DashboardStringId id) { return strings[id]; }
	}
	/// <summary>A property's description, named by its key (no localized descriptions are shipped).</summary>
	public sealed class DevExpressDashboardCoreLocalizedDescriptionAttribute : DescriptionAttribute {
		public DevExpressDashboardCoreLocalizedDescriptionAttribute(string key) : base(key) { }
	}
}
