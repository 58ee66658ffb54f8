/*
 * Formatters turn range filter values into ruler text. The month and quarter formatters cast the
 * value to DateTime, while the year formatter takes a year number. Each formatter keeps the
 * culture it was given, whereas Helper.CurrentCulture reads the thread's culture again on every
 * access.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Globalization;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.Printing;
using DevExpress.XtraCharts;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.ViewInfo;

// The range filter's formatters, its scale interface and argument, and the chart interfaces its painter implements.
namespace DevExpress.DashboardCommon.Viewer {
	/// <summary>
	/// The value arrives as object, so each implementation decides which runtime type it accepts
	/// and fails on others.
	/// </summary>
	public interface IRangeFilterFormatter {
		string Format(object value);
	}
	public abstract class FormatterBase : IRangeFilterFormatter {
		public abstract string Format(object value);
	}
	public enum YearFormat { Full, Abbreviated }
	public class DateTimeMonthYearFormatter : FormatterBase {
		readonly CultureInfo culture;
		public DateTimeMonthYearFormatter(CultureInfo culture) { this.culture = culture; }
		/// <summary>
		/// A value that is not a boxed DateTime throws InvalidCastException, and "MMMM" gives the
		/// culture's full month name.
		/// </summary>
		public override string Format(object value) { return ((DateTime)value).ToString("MMMM yyyy", culture); }
	}
	public class DateTimeQuarterYearFormatter : FormatterBase {
		readonly CultureInfo culture;
		public DateTimeQuarterYearFormatter(CultureInfo culture) { this.culture = culture; }
		public override string Format(object value) {
			var date = (DateTime)value;
			// Integer division maps months to quarters: November gives (11 - 1) / 3 + 1 = 4, so 30
			// Nov 2015 becomes "Q4 2015". The "Q" prefix is not localized.
			return "Q" + ((date.Month - 1) / 3 + 1) + " " + date.ToString("yyyy", culture);
		}
	}
	public class DateTimeYearFormatter : FormatterBase {
		readonly CultureInfo culture;
		readonly YearFormat format;
		public DateTimeYearFormatter(CultureInfo culture, YearFormat format) {
			this.culture = culture;
			this.format = format;
		}
		/// <summary>Formats a year number, as the year ruler passes it.</summary>
		public override string Format(object value) {
			// Convert.ToInt32 takes any convertible value, such as a boxed int or a numeric
			// string. Full writes 2024 as "2024", while Abbreviated keeps the last two digits
			// padded to two places, so 2024 gives "24" and 2005 gives "05".
			int year = Convert.ToInt32(value);
			return format == YearFormat.Full ? year.ToString(culture) : (year % 100).ToString("00", culture);
		}
	}
	public enum DateTimeScaleMode { None, Month, Quarter, Year }
	/// <summary>Maps the values of one type to and from the range 0..1 and gives the ruler marks.</summary>
	public interface IRangeClientScale {
		double Count { get; }
		bool IsDiscrete { get; }
		object GetValue(double normalizedValue);
		string ValueToString(double normalizedValue);
		string RulerToString(int ruleIndex);
		void ValidateRange(NormalizedRangeInfo info);
		List<object> GetRuler(double rulerWidthInPixels);
		bool IsValidType(Type type);
		double GetNormalizedValue(object value);
		double GetNormalizedMinValue(object minValue);
		double GetNormalizedMaxValue(object maxValue);
		void Initialize(object min, object max);
		object GetMinValue(double normalizedMinValue);
		object GetMaxValue(double normalizedMaxValue);
	}
}

namespace DevExpress.DashboardCommon.ViewModel {
	public class RangeFilterArgumentViewModel {
		/// <summary>Dates grouped by DayMonthYear get a scale of whole days; other dates are exact.</summary>
		public DateTimeGroupInterval DateTimeGroupInterval { get; set; } = DateTimeGroupInterval.None;
	}
}

namespace DevExpress.DashboardCommon.Native {
	public static class Helper {
		public static CultureInfo CurrentCulture { get { return CultureInfo.CurrentCulture; } }
		/// <summary>
		/// The enum prints its member name, so DateTimeScaleMode.Year gives "Unknown
		/// DateTimeScaleMode value: Year", and a value with no named member prints as its number.
		/// </summary>
		public static string GetUnknownEnumValueMessage(Enum value) { return "Unknown " + value.GetType().Name + " value: " + value; }
	}
	public static class DataBindingHelper {
		/// <summary>
		/// Only the exact TimeSpan type counts, so a nullable TimeSpan returns false.
		/// </summary>
		public static bool IsTimeSpanType(Type type) { return type == typeof(TimeSpan); }
	}
}

namespace DevExpress.DashboardCommon.Printing {
	public interface IDashboardChartLegend { }
	public class DashboardChartLegend : IDashboardChartLegend {
		public DashboardChartLegend(ChartElementVisibility legend) { Legend = legend; }
		public ChartElementVisibility Legend { get; }
	}
	public interface IDashboardChartBase {
		bool BorderVisible { get; set; }
		Diagram Diagram { get; set; }
		IList Series { get; }
		bool IsInUpdate { get; }
		void BeginUpdate();
		void EndUpdate();
		void Invalidate();
		event EventHandler<CustomDrawSeriesPointEventArgs> CustomDrawSeriesPoint;
	}
	public interface IDashboardChartControl : IDashboardChartBase {
		IDashboardChartLegend Legend { get; }
		Size Size { get; set; }
		event EventHandler<CustomDrawAxisLabelEventArgs> CustomDrawAxisLabel;
		event EventHandler<CustomDrawCrosshairEventArgs> CustomDrawCrosshair;
	}
	public interface IDashboardExportChartControl : IDashboardChartControl { }
	public interface IDashboardRangeClientPainter {
		void DrawContent(Graphics graphics, Rectangle bounds);
	}
}

namespace DevExpress.DashboardCommon {
	public class SimpleSeries { }
	public class ChartSeriesCollectionBase<T> : Collection<T> { }
}
