using System;
using System.Data;
using System.IO;
using System.Xml.Linq;
using DevExpress.DashboardCommon;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.ViewModel;

// Makes a small extract, extracts its northern rows with ExtractDataSourceHelper, shows their total in a text box
// item that goes through XML, prints the item's HTML, then plans and prints each sale's share of its region's total.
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
	}

	/// <summary>Plans each sale's share of its region's total over the extract and prints the plan.</summary>
	static void PrintFlow(IDataFlowStorage storage) {
		var cache = new AggregateFlowCache();
		var manager = new DataItemResolveManager(cache);
		manager.Add(new StorageSingleFlowSource(storage, new SliceModelWrapper(new SliceModel()), new AnyDataMemberResolver(storage), cache));
		Console.WriteLine(manager.GetDataSourceLevelCriteria("[Amount] / aggrdatasource(Sum([Amount]), [Region])", FilterContextType.ItemFilter).Flow);
	}
}
