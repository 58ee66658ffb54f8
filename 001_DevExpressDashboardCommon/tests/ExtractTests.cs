/*
 * Covers the extract data source path: saving and loading extract options as XML, and writing an
 * extract file from another source through CreateFileStorageContext, including its cancel and
 * error paths. It also covers copying data sources, applying the wizard's settings, and exposing a
 * stored extract as a bindable list schema. Every test writes fresh temp files through Data.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml.Linq;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;
using DevExpress.DashboardCommon.Native;
using Xunit;

namespace DevExpress.DashboardCommon.Tests {
	public class ExtractTests {
		static DashboardExtractDataSource Source(string componentName = "sales") {
			var source = new DashboardExtractDataSource(Data.SalesFile()) { ComponentName = componentName, Name = "Sales" };
			source.CalculatedFields.Add(new CalculatedField("Sales", "[Amount] * 2", "Double"));
			source.CalculatedFields.Add(new CalculatedField("Other", "1", "One"));
			return source;
		}
		static CreateFileStorageContext Context(WaitForm waitForm) {
			// Against the four sales rows (10, 20, 30, 40), the filter keeps 20, 30 and 40, and
			// the row limit of 2 keeps the first two, South 20 and North 30. The Date column is
			// left out.
			return new CreateFileStorageContext { WaitFormActivator = waitForm, FilterString = "[Amount] > 10", DataFields = new[] { "Region", "Amount" }, NumberOfRows = 2 };
		}

		[Fact]
		public void ExtractSourceOptionsRoundTripXml() {
			var options = new ExtractSourceOptions { DataSource = Source(), DataMember = "Sales", Filter = "[Amount] > 1", DataFields = new[] { "Region", "Amount" }, RowCount = 5 };
			options.Parameters.Add(new DashboardParameter { Name = "Year", Type = typeof(int), Value = 2024 });
			var element = new XElement("DataSource");
			options.SaveToXml(element);
			var loaded = new ExtractSourceOptions();
			// Parsing the saved text again checks that the options survive as plain XML rather
			// than as shared objects.
			loaded.LoadFromXml(XElement.Parse(element.ToString()));
			Assert.Equal(("Sales", "[Amount] > 1", 5), (loaded.DataMember, loaded.Filter, loaded.RowCount));
			Assert.Equal(options.DataFields, loaded.DataFields);
			Assert.Equal(("sales", ((DashboardExtractDataSource)options.DataSource).FileName), (loaded.DataSource.ComponentName, ((DashboardExtractDataSource)loaded.DataSource).FileName));
			DashboardParameter parameter = Assert.Single(loaded.Parameters);
			Assert.Equal(("Year", 2024), (parameter.Name, parameter.Value));
			var empty = new XElement("DataSource");
			new ExtractSourceOptions().SaveToXml(empty);
			// Options with nothing set still write an empty Parameters element and nothing else.
			Assert.Equal(new[] { "Parameters" }, empty.Elements().Select(e => e.Name.LocalName));
		}

		[Fact]
		public void CreateExtractFileWritesTheChosenRowsWithTheWaitFormShown() {
			var waitForm = new WaitForm();
			string file = Data.TempFile();
			Assert.True(ExtractDataSourceHelper.CreateExtractFile(file, Source(), "Sales", Context(waitForm)));
			// The wait form is shown, gets one StartTimer command and is then closed, in that
			// order.
			Assert.Equal(new[] { "show", "StartTimer", "close" }, waitForm.Log);
			using(ExtractDataFlowStorage storage = ExtractDataFlowStorage.Create(file)) {
				Assert.Equal(new[] { "Region", "Amount" }, storage.Select(c => c.Name));
				Assert.Equal(new[] { new object[] { "South", 20m }, new object[] { "North", 30m } }, storage.GetRows());
			}
			var table = new DataTable("Sales");
			table.Columns.Add("Region", typeof(string));
			table.Columns.Add("Amount", typeof(decimal));
			table.Rows.Add("North", 120.5m);
			table.Rows.Add("South", 80m);
			table.Rows.Add("East", 200m);
			table.Rows.Add("North", 45m);
			// The source's own filter keeps North 120.5, East 200 and North 45, while South 80
			// fails both parts of the Or.
			var source = new DashboardExtractDataSource(Data.TempFile()) { Filter = "[Region]='North' Or [Amount]>150" };
			ExtractDataFlowStorage.Write(source.FileName, table);
			Assert.Equal(new[] { new object[] { "North", 120.5m }, new object[] { "East", 200m }, new object[] { "North", 45m } }, source.GetData("Sales").Select(r => r.ItemArray));
			// The extract filter [Amount] > 10 passes all three of those rows, and the limit of 2
			// keeps North 120.5 and East 200, so both filters apply.
			Assert.True(ExtractDataSourceHelper.CreateExtractFile(file, source, "Sales", Context(waitForm)));
			using(ExtractDataFlowStorage storage = ExtractDataFlowStorage.Create(file))
				Assert.Equal(new[] { new object[] { "North", 120.5m }, new object[] { "East", 200m } }, storage.GetRows());
		}

		[Fact]
		public void CreateExtractFileReturnsFalseWhenCancelled() {
			var waitForm = new WaitForm();
			string file = Data.TempFile();
			CreateFileStorageContext context = Context(waitForm);
			// A token cancelled from the start makes the write return false without leaving a
			// file, yet the wait form is still closed last.
			context.CancellationToken = new CancellationToken(true);
			Assert.False(ExtractDataSourceHelper.CreateExtractFile(file, Source(), "Sales", context));
			Assert.False(File.Exists(file));
			Assert.Equal("close", waitForm.Log.Last());
		}

		[Fact]
		public void CreateExtractFileErrorGoesToTheHandlerOrIsRethrown() {
			var missing = new DashboardExtractDataSource(Data.TempFile());
			var waitForm = new WaitForm();
			var handler = new Handler();
			CreateFileStorageContext context = Context(waitForm);
			context.ExceptionHandler = handler;
			// With a handler, the missing-file error goes to it and the call returns false;
			// without one, the same error is thrown to the caller. The wait form opens and closes
			// on both paths.
			Assert.False(ExtractDataSourceHelper.CreateExtractFile(Data.TempFile(), missing, "Sales", context));
			Assert.IsType<FileNotFoundException>(handler.Handled);
			Assert.Throws<FileNotFoundException>(() => ExtractDataSourceHelper.CreateExtractFile(Data.TempFile(), missing, "Sales", Context(waitForm)));
			Assert.Equal(new[] { "show", "StartTimer", "close", "show", "StartTimer", "close" }, waitForm.Log);
		}

		[Fact]
		public void SerializeDeserializeAndCreateCopyRoundTripDataSources() {
			DashboardExtractDataSource source = Source();
			// The round trip yields a new object with the same names, file name and calculated
			// fields.
			var copy = (DashboardExtractDataSource)ExtractDataSourceHelper.DeserializeDataSource(ExtractDataSourceHelper.SerializeDataSource(source));
			Assert.NotSame(source, copy);
			Assert.Equal((source.ComponentName, source.Name, source.FileName), (copy.ComponentName, copy.Name, copy.FileName));
			Assert.Equal(source.CalculatedFields.Select(f => f.Name + f.DataMember + f.Expression), copy.CalculatedFields.Select(f => f.Name + f.DataMember + f.Expression));
			var sql = new DashboardSqlDataSource { ComponentName = "db", ConnectionString = "Server=x" };
			sql.Queries.AddRange(new[] { new SqlQuery("A", "select 1"), new SqlQuery("B", "select 2"), new SqlQuery("C", "select 3") });
			// The copy keeps the connection settings and only the named query B, and the source
			// still holds all three queries.
			var sqlCopy = (DashboardSqlDataSource)ExtractDataSourceHelper.CreateCopy(sql, "B");
			Assert.Equal(("db", "Server=x"), (sqlCopy.ComponentName, sqlCopy.ConnectionString));
			SqlQuery query = Assert.Single(sqlCopy.Queries);
			Assert.Equal(("B", "select 2"), (query.Name, query.Sql));
			Assert.Equal(3, sql.Queries.Count);
		}

		[Fact]
		public void ApplyExtractSourceSettingsCopiesTheWizardModel() {
			var dataSources = new DataSources();
			dataSources.Items["sales"] = Source();
			dataSources.Items["sales"].Filter = "[Amount] > 0";
			var model = new Model { DataSource = "sales", DataMember = "Sales", FileName = "new.dat", FilterOnExtractCreating = "[Region] = 'North'", NumberOfRows = 3,
				DataFields = new[] { "Amount" }, ClearExtractSourceFilter = true, Parameters = new[] { new DashboardParameter { Name = "p", Value = "v" } } };
			var extract = new DashboardExtractDataSource();
			// The chosen source is copied with "(modified)" appended to its component name and
			// name, and its filter is cleared because ClearExtractSourceFilter is set. File name,
			// filter, row count, fields and parameters come from the model. Of the two calculated
			// fields, only the one with expression [Amount] * 2 is kept, named Double with no data
			// member.
			ExtractDataSourceHelper.ApplyExtractSourceSettings(extract, model, dataSources);
			ExtractSourceOptions options = extract.ExtractSourceOptions;
			Assert.Equal(("sales(modified)", "Sales(modified)", "Sales", null), (options.DataSource.ComponentName, options.DataSource.Name, options.DataMember, options.DataSource.Filter));
			Assert.NotSame(dataSources.Items["sales"], options.DataSource);
			Assert.Equal(("new.dat", "[Region] = 'North'", 3), (extract.FileName, options.Filter, options.RowCount));
			Assert.Equal(model.DataFields, options.DataFields);
			Assert.Equal("p", Assert.Single(options.Parameters).Name);
			CalculatedField field = Assert.Single(extract.CalculatedFields);
			Assert.Equal(("Double", null, "[Amount] * 2"), (field.Name, field.DataMember, field.Expression));
			IDashboardDataSource firstCopy = options.DataSource;
			// Applying the same settings again reuses the copy made the first time instead of
			// copying anew.
			ExtractDataSourceHelper.ApplyExtractSourceSettings(extract, model, dataSources);
			Assert.Same(firstCopy, options.DataSource);
		}

		[Fact]
		public void ResultSchemaDescribesTheStorageColumnsAndRows() {
			using(ExtractDataFlowStorage storage = ExtractDataFlowStorage.Create(Data.SalesFile())) {
				var schema = new ExtractDataSourceResultSchema(storage, "Sales");
				PropertyDescriptorCollection properties = schema.GetItemProperties(null);
				// Each storage column becomes a property descriptor of its stored type.
				Assert.Equal(new[] { "Region:String", "Amount:Decimal", "Date:DateTime" }, properties.Cast<PropertyDescriptor>().Select(p => p.Name + ":" + p.PropertyType.Name));
				object[] row = storage.GetRows().Last();
				// A descriptor reads an object[] row by the column's position.
				Assert.Equal(new object[] { "East", 40m, new DateTime(2024, 4, 1) }, properties.Cast<PropertyDescriptor>().Select(p => p.GetValue(row)));
				Assert.Equal("Sales", schema.GetListName(null));
				// Non-empty list accessors give no properties.
				Assert.Empty(schema.GetItemProperties(new PropertyDescriptor[0]));
			}
			var arraySchema = new ExtractDataSourceResultSchema(new[] { "A" }, new[] { typeof(int) }, "L");
			PropertyDescriptor a = arraySchema.GetItemProperties(null)[0];
			Assert.Equal(("A", typeof(int), 7), (a.Name, a.PropertyType, a.GetValue(new object[] { 7 })));
			// The descriptors are read-only, so SetValue throws NotSupportedException.
			Assert.Throws<NotSupportedException>(() => a.SetValue(new object[] { 7 }, 8));
		}
	}
}
