using System;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Xml.Linq;
using DevExpress.DashboardCommon;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.Printing;
using DevExpress.DashboardCommon.ViewModel;
using DevExpress.DashboardCommon.Viewer;
using DevExpress.XtraCharts;

// Makes a small extract, extracts its northern rows with ExtractDataSourceHelper, shows their total in a text box
// item that goes through XML, prints the item's HTML, then plans and prints each sale's share of its region's total,
// and last maps a few dates onto a range filter's day scale and draws its chart into range.png.
class Program {
	static void Main() {
		string folder = Path.Combine(Path.GetTempPath(), "dashboard-example");
		Directory.CreateDirectory(folder);
		var sales = new DataTable("Sales");
		sales.Columns.Add("Region", typeof(string));
		sales.Columns.Add("Amount", typeof(decimal));
		sales.Rows.Add("North", 120m);
		sales.Rows.Add("South", 80m);
		sales.Rows.Add("North", 45.5m);
		string allFile = Path.Combine(folder, "sales.dat"), northFile = Path.Combine(folder, "north.dat");
		ExtractDataFlowStorage.Write(allFile, sales);

		var context = new CreateFileStorageContext { FilterString = "[Region] = 'North'" };
		bool created = ExtractDataSourceHelper.CreateExtractFile(northFile, new DashboardExtractDataSource(allFile), "Sales", context);
		Console.WriteLine("Extract created: {0} ({1} rows)", created, context.ExtractCreationContext.ProgressInfo.MaxPosition);

		var dashboard = new Dashboard();
		dashboard.DataSources.Add(new DashboardExtractDataSource(northFile) { ComponentName = "north" });
		var item = new TextBoxDashboardItem { DataSource = dashboard.DataSources[0] };
		item.Values.Add(new Measure("Amount"));
		item.Rtf = @"{\rtf1\ansi{\fonttbl{\f0 Arial;}}\pard North sales: {\b {\field{\*\fldinst DOCVARIABLE DataItem0}{\fldrslt 0}}}\par}";
		XElement xml = item.SaveToXml();
		Console.WriteLine(xml);

		var loaded = new TextBoxDashboardItem { Dashboard = dashboard };
		loaded.LoadFromXml(xml);
		Console.WriteLine(((TextBoxDashboardItemViewModel)loaded.GetViewModel()).Html);
		PrintFlow(ExtractDataFlowStorage.Create(allFile));
		DrawRange(folder);
	}

	/// <summary>Plans each sale's share of its region's total over the extract and prints the plan.</summary>
	static void PrintFlow(IDataFlowStorage storage) {
		var cache = new AggregateFlowCache();
		var manager = new DataItemResolveManager(cache);
		manager.Add(new StorageSingleFlowSource(storage, new SliceModelWrapper(new SliceModel()), new AnyDataMemberResolver(storage), cache));
		Console.WriteLine(manager.GetDataSourceLevelCriteria("[Amount] / aggrdatasource(Sum([Amount]), [Region])", FilterContextType.ItemFilter).Flow);
	}

	/// <summary>Prints where a few dates fall on a range filter's day scale and draws the range filter's chart into a file.</summary>
	static void DrawRange(string folder) {
		var start = new DateTime(2024, 1, 1);
		var argument = new RangeFilterArgumentViewModel { DateTimeGroupInterval = DateTimeGroupInterval.DayMonthYear };
		var client = new DashboardRangeControlClient(new RangeControlClientData(argument, DescriptorValueType.DateTime, true,
			start, start.AddDays(9), new DateTimeMonthYearFormatter(CultureInfo.InvariantCulture)));
		foreach(int day in new[] { 0, 3, 9 })
			Console.WriteLine("{0:yyyy-MM-dd} -> {1}", start.AddDays(day), client.GetNormalizedValue(start.AddDays(day)));
		var painter = new DashboardRangeClientPainter();
		var series = new Series("Sales");
		for(int day = 0; day < 10; day++)
			series.Points.Add(new SeriesPoint(start.AddDays(day), day % 4 + 1));
		((IDashboardChartBase)painter).Series.Add(series);
		string file = Path.Combine(folder, "range.png");
		using(var bitmap = new Bitmap(300, 80)) {
			using(Graphics graphics = Graphics.FromImage(bitmap)) {
				graphics.Clear(Color.White);
				((IDashboardRangeClientPainter)painter).DrawContent(graphics, new Rectangle(0, 0, 300, 80));
			}
			bitmap.Save(file, ImageFormat.Png);
		}
		Console.WriteLine("Range chart: " + file);
	}
}
