/*
 * Produces the argument value one step past a dimension's last value and appends it as an extra
 * row to a calculated slice, so that a discrete axis gets one more point. PatchData finds the
 * slice keyed on the dimension's column, reads the last row's value and asks NextValue for its
 * successor. NextValue steps numbers by one and steps dates by the dimension's date-time group
 * interval through NextDateByGroupInterval.
 */
using System;
using System.Linq;
using System.ComponentModel;
using DevExpress.DashboardCommon.DataProcessing;

namespace DevExpress.DashboardCommon.Native {
	public static class DiscreteScaleEmulator {
		[EditorBrowsable(EditorBrowsableState.Never)]
		public static bool Emulate { get; set; }
		[EditorBrowsable(EditorBrowsableState.Never)]
		public static object NextValue(object maxArgumentValue, Dimension dimension) {
			if(dimension == null  || maxArgumentValue == null)
				return maxArgumentValue;
			DateTimeGroupInterval groupInterval = dimension.DateTimeGroupInterval;
			if(maxArgumentValue is DateTime)
				return NextDateByGroupInterval((DateTime)maxArgumentValue, groupInterval);
			if(maxArgumentValue is double)
				return (double)maxArgumentValue + 1;
			if(maxArgumentValue is long)
				return (long)maxArgumentValue + 1;
			if(maxArgumentValue is decimal)
				return (decimal)maxArgumentValue + 1;
			return (int)maxArgumentValue + 1;
		}
		internal static void PatchData(CalculatedSliceData hData, Dimension dimension) {
			if(hData != null && dimension != null) {
				string dimensionID = dimension.ActualId;
				DataStorage storage = hData.Storage;
				// The column is keyed by the dimension's ActualId, so the slice lookup finds the
				// slice grouped by this dimension alone.
				StorageColumn dataMemberColumn = storage.CreateColumn(dimensionID, true);
				StorageSlice slice = storage.GetSliceIfExists(new StorageColumn[] { dataMemberColumn });
				// An empty or absent slice has no last value to step from, so nothing is added.
				if(slice != null && slice.Count() > 0) {
					StorageRow newRow = new StorageRow();
					// The successor is built from the last row the slice enumerates.
					object lastValue = slice.Last()[dataMemberColumn].MaterializedValue;
					object nextValue = NextValue(lastValue, dimension);
					newRow[dataMemberColumn] = StorageValue.CreateUnbound(nextValue);
					slice.AddRow(newRow);
				}
			}
		}
		/// <summary>
		/// Each interval maps to one calendar step. DateTime arithmetic clamps the day, so 31 March
		/// with Month gives 30 April. None steps by a millisecond, and an unlisted interval throws.
		/// </summary>
		private static DateTime NextDateByGroupInterval(DateTime source, DateTimeGroupInterval groupInterval) {
			switch(groupInterval) {
				case DateTimeGroupInterval.Year:
					return source.AddYears(1);
				case DateTimeGroupInterval.Quarter:
				case DateTimeGroupInterval.QuarterYear:
					return source.AddMonths(3);
				case DateTimeGroupInterval.Month:
				case DateTimeGroupInterval.MonthYear:
					return source.AddMonths(1);
				case DateTimeGroupInterval.Day:
				case DateTimeGroupInterval.DayOfYear:
				case DateTimeGroupInterval.DayOfWeek:
				case DateTimeGroupInterval.DayMonthYear:
					return source.AddDays(1);
				case DateTimeGroupInterval.WeekOfYear:
				case DateTimeGroupInterval.WeekOfMonth:
					return source.AddDays(7);
				case DateTimeGroupInterval.Hour:
				case DateTimeGroupInterval.DateHour:
					return source.AddHours(1);
				case DateTimeGroupInterval.Minute:
				case DateTimeGroupInterval.DateHourMinute:
					return source.AddMinutes(1);
				case DateTimeGroupInterval.Second:
				case DateTimeGroupInterval.DateHourMinuteSecond:
					return source.AddSeconds(1);
				case DateTimeGroupInterval.None:
					return source.AddMilliseconds(1);
				default:
					throw new Exception(Helper.GetUnknownEnumValueMessage(groupInterval));
			}
		}

	}
}
