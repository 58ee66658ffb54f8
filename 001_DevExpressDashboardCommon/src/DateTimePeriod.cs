using System;

namespace DevExpress.DashboardCommon {
	public enum DateTimeInterval { Year, Quarter, Month, Day, Hour, Minute }
	public enum ImageDataBindingMode { Binary, Uri }

	/// <summary>A date range; a null limit leaves that side of the range open.</summary>
	public interface IDateTimePeriod {
		DateTime? Start { get; }
		DateTime? End { get; }
	}
	public class DateTimePeriod : IDateTimePeriod {
		public string Name { get; set; }
		public DateTime? Start { get; set; }
		public DateTime? End { get; set; }
	}
	/// <summary>The text shown for a period limit, which handlers may replace.</summary>
	public class CustomTextEventArgs : EventArgs {
		public CustomTextEventArgs(DateTime? value, string text) {
			Value = value;
			Text = text;
		}
		public DateTime? Value { get; }
		public string Text { get; set; }
	}
}
