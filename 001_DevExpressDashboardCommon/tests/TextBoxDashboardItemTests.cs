/*
 * Tests the text box item, which keeps its content as RTF whose DOCVARIABLE fields name measures
 * by their ids and are filled with measure totals in the view model's HTML. The tests cover
 * converting text to RTF and back, the XML round trip, the field values under a data source
 * filter, link filtering, and splitting a data description into values and hidden data items.
 */
using System;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.ViewModel;
using DevExpress.Data;
using Xunit;

namespace DevExpress.DashboardCommon.Tests {
	public class TextBoxDashboardItemTests {
		/// <summary>
		/// The field's stored result "old" is what Text reads back, so Text takes field results,
		/// not field instructions.
		/// </summary>
		const string Rtf = @"{\rtf1\ansi{\fonttbl{\f0 Arial;}}\pard Total: {\field{\*\fldinst {DOCVARIABLE DataItem0}}{\fldrslt {old}}}\par}";

		[Fact]
		public void PlainTextBecomesRtfAndRtfIsKeptAsGiven() {
			var item = new TextBoxDashboardItem();
			int changes = 0;
			item.Changed += (s, e) => changes++;
			item.Text = "Hello\r\nWörld {1}";
			Assert.StartsWith(@"{\rtf", item.Rtf);
			Assert.Equal(item.Rtf, item.InnerRtf);
			Assert.Equal("Hello\r\nWörld {1}", item.Text);
			item.Rtf = Rtf;
			Assert.Equal(Rtf, item.InnerRtf);
			Assert.Equal("Total: old", item.Text);
			Assert.Equal(2, changes);
			// Setting the RTF to empty and then the text to null together raise only one more
			// Changed.
			item.Rtf = "";
			Assert.Null(item.InnerRtf);
			Assert.Equal("", item.Text);
			item.Text = null;
			Assert.Equal(3, changes);
		}

		[Fact]
		public void XmlRoundTripKeepsRtfValuesAndDataSource() {
			var dashboard = new Dashboard();
			dashboard.DataSources.Add(new DashboardExtractDataSource(Data.SalesFile()) { ComponentName = "sales" });
			var item = new TextBoxDashboardItem { Rtf = Rtf, DataSource = dashboard.DataSources[0] };
			item.Values.Add(new Measure("Amount", SummaryItemTypeEx.Max));
			XElement xml = item.SaveToXml();
			// The loaded item gets the dashboard before LoadFromXml so that its data source
			// reference resolves to the same instance.
			var loaded = new TextBoxDashboardItem { Dashboard = dashboard };
			loaded.LoadFromXml(XElement.Parse(xml.ToString()));
			Assert.Equal(Rtf, loaded.InnerRtf);
			Measure value = Assert.Single(loaded.Values);
			Assert.Equal(("Amount", SummaryItemTypeEx.Max, "DataItem0"), (value.DataMember, value.SummaryType, value.ActualId));
			Assert.Same(dashboard.DataSources[0], loaded.DataSource);
		}

		[Fact]
		public void ViewModelShowsEachMeasureTotalInItsField() {
			var item = new TextBoxDashboardItem { DataSource = new DashboardExtractDataSource(Data.SalesFile()) };
			item.Values.Add(new Measure("Amount"));
			item.Values.Add(new Measure("Region", SummaryItemTypeEx.CountDistinct));
			item.Rtf = Rtf.Replace(@"\par}", @" of {\field{\*\fldinst DOCVARIABLE DataItem1}{\fldrslt x}} regions\par}");
			var viewModel = (TextBoxDashboardItemViewModel)item.CreateViewModel();
			Assert.Equal(item.Rtf, Encoding.ASCII.GetString(Convert.FromBase64String(viewModel.Base64Rtf)));
			Assert.Contains("Total: 100 of 3 regions", viewModel.Html);
			item.DataSource.Filter = "[Region] = 'North'";
			Assert.Contains("Total: 40 of 1 regions", ((TextBoxDashboardItemViewModel)item.CreateViewModel()).Html);
		}

		[Fact]
		public void ScriptAndDataLinksAreBlocked() {
			var item = new TextBoxDashboardItem();
			item.Rtf = @"{\rtf1\ansi {\field{\*\fldinst HYPERLINK ""javascript:alert(1)""}{\fldrslt a}} {\field{\*\fldinst HYPERLINK "" DATA : text/html,x""}{\fldrslt b}} {\field{\*\fldinst HYPERLINK ""http://example.org/""}{\fldrslt c}}\par}";
			string html = ((TextBoxDashboardItemViewModel)item.CreateViewModel()).Html;
			Assert.Contains("href=\"http://example.org/\"", html);
			Assert.DoesNotContain("javascript", html);
			Assert.DoesNotContain("DATA", html);
			Assert.Contains(">a b <a ", html);
		}

		[Fact]
		public void DataDescriptionMovesMeasuresToValuesAndDimensionsToHidden() {
			var description = new DashboardItemDataDescription { Latitude = new Dimension("Lat"), ImageDimension = new Dimension("Image") };
			description.MainDimensions.Add(new Dimension("Region"));
			description.TooltipDimensions.Add(new Dimension("Date"));
			description.TooltipMeasures.Add(new Measure("Cost"));
			description.AddMeasure(new Measure("Amount"));
			var item = new TextBoxDashboardItem();
			item.AssignDashboardItemDataDescriptionCore(description);
			Assert.Equal(new[] { "Amount" }, item.Values.Select(m => m.DataMember));
			Assert.Equal(new[] { "Lat", "Region", "Date", "Image" }, item.HiddenDimensions.Select(d => d.DataMember));
			Assert.Equal(new[] { "Cost" }, item.HiddenMeasures.Select(m => m.DataMember));
			Assert.Equal(6, item.HiddenDimensions.Concat<DataItem>(item.HiddenMeasures).Concat(item.Values).Select(i => i.ActualId).Distinct().Count());
			DashboardItemDataDescription back = item.CreateDashboardItemDataDescription();
			Assert.Equal(item.Values, back.Measures);
		}
	}
}
