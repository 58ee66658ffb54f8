/*
 * Tests the range-filter client, which maps argument values onto a normalized 0 to 1 range,
 * together with its chart painter, the export view info and two small collections. Each client is
 * built through Client, which packs the value type, the start and end values, the group interval
 * and the ready flag into RangeControlClientData with an invariant-culture formatter. Days builds
 * on Client to make a day-grouped DateTime client. Validate passes a normalized range to
 * ValidateRange and returns that same object, so the tests read the snapped or clamped bounds from
 * it afterwards.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.Printing;
using DevExpress.DashboardCommon.ViewModel;
using DevExpress.DashboardCommon.Viewer;
using DevExpress.XtraCharts;
using DevExpress.XtraEditors;
using DevExpress.XtraMap;
using Xunit;

namespace DevExpress.DashboardCommon.Tests {
	public class RangeFilterTests {
		// What the viewer hands in: the label formatter and the range control that holds the client.
		class TextFormatter : IRangeFilterFormatter {
			/// <summary>
			/// Invariant formatting keeps the expected strings "20", "40" and the day caption the
			/// same on any machine.
			/// </summary>
			public string Format(object value) { return Convert.ToString(value, CultureInfo.InvariantCulture); }
		}
		class RangeControl : IRangeControl {
			/// <summary>
			/// The setter lets the export test swap in a different client between two Calc calls on
			/// the same view info.
			/// </summary>
			public IRangeControlClient Client { get; set; }
		}
		static readonly DateTime Jan1 = new DateTime(2024, 1, 1);

		/// <summary>
		/// With the default interval None, a DateTime client is continuous (IsDiscreteScale false
		/// in the Scales theory); DayMonthYear makes it discrete.
		/// </summary>
		static DashboardRangeControlClient Client(DescriptorValueType type, object start, object end, DateTimeGroupInterval interval = DateTimeGroupInterval.None, bool ready = true) {
			var argument = new RangeFilterArgumentViewModel { DateTimeGroupInterval = interval };
			return new DashboardRangeControlClient(new RangeControlClientData(argument, type, ready, start, end, new TextFormatter()));
		}
		static DashboardRangeControlClient Days(int count) {
			// The end is count - 1 days after Jan1, so the range holds count whole days: Days(10)
			// covers Jan 1 to Jan 10, and each day takes a tenth of the normalized range.
			return Client(DescriptorValueType.DateTime, Jan1, Jan1.AddDays(count - 1), DateTimeGroupInterval.DayMonthYear);
		}
		static RangeControlNormalizedRange Validate(IRangeControlClient client, double min, double max, ChangedBoundType bound) {
			var range = new RangeControlNormalizedRange { Minimum = min, Maximum = max };
			client.ValidateRange(new NormalizedRangeInfo(range, bound));
			return range;
		}

		/// <summary>
		/// Each row gives the type, the start, the end and the value exactly halfway between them,
		/// so 0.5 must map both ways; Char runs 'a' to 'k' with 'f' in the middle, and Long is
		/// paired with TimeSpan values.
		/// </summary>
		public static IEnumerable<object[]> Scales() {
			yield return new object[] { DescriptorValueType.Double, 0.0, 10.0, 5.0 };
			yield return new object[] { DescriptorValueType.Float, 0f, 10f, 5f };
			yield return new object[] { DescriptorValueType.Decimal, 0m, 10m, 5m };
			yield return new object[] { DescriptorValueType.Integer, 0, 10, 5 };
			yield return new object[] { DescriptorValueType.UShort, (ushort)0, (ushort)10, (ushort)5 };
			yield return new object[] { DescriptorValueType.Char, 'a', 'k', 'f' };
			yield return new object[] { DescriptorValueType.DateTime, Jan1, Jan1.AddDays(10), Jan1.AddDays(5) };
			yield return new object[] { DescriptorValueType.Long, TimeSpan.Zero, TimeSpan.FromHours(10), TimeSpan.FromHours(5) };
		}
		[Theory, MemberData(nameof(Scales))]
		public void ClientMapsValuesThroughTheScaleOfTheirType(DescriptorValueType type, object start, object end, object middle) {
			var client = Client(type, start, end);
			Assert.False(client.IsDiscreteScale);
			Assert.True(client.IsValidType(middle.GetType()));
			Assert.False(client.IsValidType(typeof(string)));
			Assert.Equal(0.5, client.GetNormalizedValue(middle), 6);
			Assert.Equal(middle, client.GetValue(0.5));
			Assert.Equal(1.0, client.GetNormalizedValue(end));
		}

		/// <summary>
		/// Three ways to be unusable: a String type, ready set to false, and a null end; each must
		/// give an empty ruler, 0 for any value, no valid type, and a range that Validate leaves as
		/// passed.
		/// </summary>
		[Theory]
		[InlineData(DescriptorValueType.String, "a", "z", true)]
		[InlineData(DescriptorValueType.Integer, 1, 9, false)]
		[InlineData(DescriptorValueType.Integer, 1, null, true)]
		public void InvalidDataGivesAnEmptyClient(DescriptorValueType type, object start, object end, bool ready) {
			var client = Client(type, start, end, ready: ready);
			Assert.Empty(client.GetRuler(300));
			Assert.Equal(0.0, client.GetNormalizedValue(5));
			Assert.False(client.IsValidType(typeof(int)));
			Assert.Equal(0.7, Validate(client, 0.34, 0.7, ChangedBoundType.Max).Maximum);
		}

		[Fact]
		public void ContinuousScaleClampsAndPutsARulerMarkEvery100Pixels() {
			var client = Client(DescriptorValueType.Double, 0.0, 80.0);
			Assert.Equal(0.0, client.GetNormalizedValue(-5.0));
			Assert.Equal(1.0, client.GetNormalizedValue(200.0));
			Assert.Equal(0.0, client.GetNormalizedValue(null));
			Assert.Equal(new object[] { 0.0, 20.0, 40.0, 60.0, 80.0 }, client.GetRuler(450));
			Assert.Equal("20", client.RulerToString(1));
			Assert.Equal("40", client.ValueToString(0.5));
			Assert.Equal(0.34, Validate(client, 0.34, 0.66, ChangedBoundType.Both).Minimum);
		}

		[Fact]
		public void IntScaleRoundsToWholeNumbers() {
			// From 0 to 10, GetValue(0.25) is 2.5 and gives 2, while 0.35 is 3.5 and gives 4, so
			// halves go to the even neighbour; the bounds 0.234 and 0.666 become 2 and 7, that is
			// 0.2 and 0.7.
			var client = Client(DescriptorValueType.Integer, 0, 10);
			client.GetRuler(300);
			Assert.Equal(2, client.GetValue(0.25));
			Assert.Equal(4, client.GetValue(0.35));
			Assert.Equal(0.3, client.GetNormalizedValue(3));
			var range = Validate(client, 0.234, 0.666, ChangedBoundType.Both);
			Assert.Equal(0.2, range.Minimum);
			Assert.Equal(0.7, range.Maximum);
		}

		[Fact]
		public void DayScaleCoversWholeDays() {
			// Days before the range clamp to 0 and days after it clamp to 1; Jan 4 normalizes to
			// 0.4, the end of its tenth, and 0.4 maps back to Jan 4.
			var client = Days(10);
			Assert.True(client.IsDiscreteScale);
			Assert.Equal(0.0, client.GetNormalizedValue(Jan1.AddDays(-3)));
			Assert.Equal(0.4, client.GetNormalizedValue(Jan1.AddDays(3)));
			Assert.Equal(1.0, client.GetNormalizedValue(Jan1.AddDays(30)));
			Assert.Equal(Jan1.AddDays(3), client.GetValue(0.4));
			// The ruler is computed before validating, as in the other snapping tests, and its
			// result is not used.
			client.GetRuler(1000);
			var range = Validate(client, 0.34, 0.66, ChangedBoundType.Both);
			Assert.Equal(Jan1.AddDays(3), client.GetValue(range.Minimum));
			Assert.Equal(Jan1.AddDays(6), client.GetValue(range.Maximum));
			Assert.Equal(Convert.ToString(Jan1.AddDays(3), CultureInfo.InvariantCulture), client.ValueToString(range.Minimum));
		}

		/// <summary>
		/// Worked snaps for 10 days: 0.34 to 0.66 widens outward to 0.3 to 0.7. An empty range at
		/// 0.52 becomes one day, 0.4 to 0.5 when Min moved and 0.5 to 0.6 when Max moved. With Both
		/// it becomes the day it falls in, and at 1.0 it becomes the last day.
		/// </summary>
		[Theory]
		[InlineData(0.34, 0.66, ChangedBoundType.Both, 0.3, 0.7)]
		[InlineData(0.52, 0.52, ChangedBoundType.Min, 0.4, 0.5)]
		[InlineData(0.52, 0.52, ChangedBoundType.Max, 0.5, 0.6)]
		[InlineData(0.58, 0.58, ChangedBoundType.Both, 0.5, 0.6)]
		[InlineData(1.0, 1.0, ChangedBoundType.Both, 0.9, 1.0)]
		public void DayScaleSnapsTheRangeToWholeDays(double min, double max, ChangedBoundType bound, double snappedMin, double snappedMax) {
			var client = Days(10);
			client.GetRuler(1000);
			var range = Validate(client, min, max, bound);
			Assert.Equal(snappedMin, range.Minimum, 10);
			Assert.Equal(snappedMax, range.Maximum, 10);
		}

		/// <summary>
		/// The span is 786 days from Jan 15 2024 to Mar 10 2026, giving 787 marks when each day
		/// fits. Narrower widths fall back to 27 months (28 marks), 9 quarters (10 marks) or 3
		/// years (4 marks). Each ruler has one mark more than its intervals, and the last mark has
		/// an empty caption.
		/// </summary>
		[Theory]
		[InlineData(20000, 787, "01/16/2024")]
		[InlineData(1100, 28, "February 2024")]
		[InlineData(200, 10, "Q2 2024")]
		[InlineData(100, 4, "2025")]
		public void DayScaleRulerFallsBackToMonthsQuartersAndYears(double width, int marks, string secondCaption) {
			// Captions follow the current culture, so it is set to invariant here and restored in
			// finally.
			CultureInfo culture = CultureInfo.CurrentCulture;
			CultureInfo.CurrentCulture = CultureInfo.InvariantCulture;
			try {
				var client = Client(DescriptorValueType.DateTime, new DateTime(2024, 1, 15), new DateTime(2026, 3, 10), DateTimeGroupInterval.DayMonthYear);
				List<object> ruler = client.GetRuler(width);
				Assert.Equal(marks, ruler.Count);
				Assert.StartsWith(secondCaption, client.RulerToString(1));
				Assert.Equal("", client.RulerToString(marks - 1));
				Assert.Equal(0.0, client.GetNormalizedValue(ruler[0]));
				Assert.Equal(1.0, client.GetNormalizedValue(ruler[marks - 1]));
			} finally {
				CultureInfo.CurrentCulture = culture;
			}
		}

		[Fact]
		public void PainterDrawsTheSeriesAndRaisesPointEventsAsItself() {
			var painter = new DashboardRangeClientPainter();
			IDashboardChartBase chart = painter;
			var series = new Series("Sales");
			series.Points.AddRange(new[] { new SeriesPoint(Jan1, 3), new SeriesPoint(Jan1.AddDays(1), 8), new SeriesPoint(Jan1.AddDays(2), 5) });
			chart.Series.Add(series);
			var senders = new List<object>();
			chart.CustomDrawSeriesPoint += (sender, e) => {
				senders.Add(sender);
				e.Color = Color.Red;
			};
			using(var bitmap = new Bitmap(120, 60)) {
				using(Graphics graphics = Graphics.FromImage(bitmap))
					((IDashboardRangeClientPainter)painter).DrawContent(graphics, new Rectangle(0, 0, 120, 60));
				Assert.Equal(new object[] { painter, painter, painter }, senders);
				Assert.Equal(Color.Red.ToArgb(), bitmap.GetPixel(60, 1).ToArgb());
			}
		}

		[Fact]
		public void PainterCountsNestedUpdates() {
			IDashboardChartBase chart = new DashboardRangeClientPainter();
			chart.BeginUpdate();
			chart.BeginUpdate();
			chart.EndUpdate();
			Assert.True(chart.IsInUpdate);
			chart.EndUpdate();
			Assert.False(chart.IsInUpdate);
		}

		[Fact]
		public void ExportViewInfoCentresDiscreteLabelsBetweenMarks() {
			var control = new RangeControl { Client = Days(4) };
			var viewInfo = new DashboardExportRangeContolViewInfo(control) { Bounds = new Rectangle(0, 0, 400, 40) };
			using(var bitmap = new Bitmap(1, 1))
			using(Graphics graphics = Graphics.FromImage(bitmap)) {
				viewInfo.Calc(graphics);
				Rectangle second = viewInfo.RulerLabels[1].Value;
				Assert.Equal(100 + (100 - second.Width) / 2, second.X);
				Assert.Equal(400, viewInfo.RulerLabels[4].Value.X);
				control.Client = Client(DescriptorValueType.Double, 0.0, 90.0);
				viewInfo.Calc(graphics);
				Assert.Equal(new[] { 0, 100, 200, 300, 400 }, viewInfo.RulerLabels.Select(label => label.Value.X));
			}
		}

		[Fact]
		public void MapAdapterStoresItemsInListOrder() {
			MapItem[] items = { new MapItem(), new MapItem(), new MapItem() };
			var adapter = new MapFileDataAdapter(items);
			Assert.Equal(items, adapter.ViewerMapItems);
			Assert.Equal(0, adapter.Items.UpdateLevel);
		}

		[Fact]
		public void RangeFilterSeriesCollectionHoldsSimpleSeries() {
			var series = new SimpleSeries();
			IList collection = new RangeFilterSeriesCollection { series };
			Assert.Same(series, collection[0]);
			Assert.Throws<ArgumentException>(() => collection.Add(new object()));
		}
	}
}
