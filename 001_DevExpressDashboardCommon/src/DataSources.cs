/*
 * Defines the dashboard's data sources: a shared base class that caches one DataTable per data
 * member, filters and orders rows, writes extracts and saves and loads settings as XML, plus two
 * subclasses that load tables from an extract file or from SQL Server queries. GetData and
 * CreateFileStorage both go through GetTable, which calls the subclass's LoadTable only when that
 * member is not yet cached. Fill and LoadFromXml clear the cache, so the next request reloads with
 * the current parameters or settings. SaveToXml and LoadFromXml handle the shared attributes and
 * calculated fields and call protected hooks for the subclass-specific parts.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.DataAccess;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;
using DevExpress.DashboardCommon.Native;

namespace DevExpress.DashboardCommon {
	public interface IDashboardDataSource : IDashboardComponent {
		/// <summary>A row filter applied to every data member, in column-expression syntax ([Field] > 1 And ...).</summary>
		string Filter { get; set; }
		CalculatedFieldCollection CalculatedFields { get; }
		/// <summary>The rows of the data member that pass Filter.</summary>
		DataRow[] GetData(string dataMember);
		void CreateFileStorage(string dataMember, string fileName, CreateFileStorageContext context);
		XElement SaveToXml();
		void LoadFromXml(XElement element);
	}

	/// <summary>The common part of the data sources: names, filter, calculated fields, loading by data member, XML.</summary>
	public abstract class DashboardDataSource : Component, IDashboardDataSource, IDataComponent {
		/// <summary>
		/// Loaded tables keyed by data member; a null member is stored under "", so null and ""
		/// share one entry.
		/// </summary>
		readonly Dictionary<string, DataTable> tables = new Dictionary<string, DataTable>();
		/// <summary>
		/// Passed to LoadTable; it starts empty, so a load before any Fill runs with no parameters.
		/// </summary>
		IList<IParameter> parameters = new IParameter[0];
		string name;
		public event EventHandler<NameChangingEventArgs> NameChanging;
		public string ComponentName { get; set; }
		public string Name {
			get { return name; }
			set {
				// Handlers run before the field changes, so the sender still reports the old Name
				// while the args carry the new one.
				NameChanging?.Invoke(this, new NameChangingEventArgs(value));
				name = value;
			}
		}
		public string Filter { get; set; }
		public CalculatedFieldCollection CalculatedFields { get; } = new CalculatedFieldCollection();
		protected abstract string XmlElementName { get; }
		protected abstract DataTable LoadTable(string dataMember, IList<IParameter> parameters);
		public void BeginInit() { }
		public void EndInit() { }
		/// <summary>Takes the parameters for the next load; each data member is read again when it is next asked for.</summary>
		public void Fill(IEnumerable<IParameter> parameters) {
			// ToList enumerates the sequence once here, so a lazy sequence is not re-run on each
			// later load.
			this.parameters = parameters.ToList();
			// Clearing the cache is what makes the new parameters take effect; without it, tables
			// loaded with the old values would keep being returned.
			tables.Clear();
		}
		DataTable GetTable(string dataMember) {
			DataTable table;
			// Only a miss calls LoadTable, which receives the member as given (possibly null)
			// while the key uses "". For example, two GetData(null) calls load the table once.
			if(!tables.TryGetValue(dataMember ?? "", out table))
				tables[dataMember ?? ""] = table = LoadTable(dataMember, parameters);
			return table;
		}
		public DataRow[] GetData(string dataMember) {
			DataTable table = GetTable(dataMember);
			// Select returns only the rows matching Filter, and a null or empty Filter returns
			// every row; ordering by row index puts them back in table order.
			return table.Select(Filter).OrderBy(table.Rows.IndexOf).ToArray();
		}
		public void CreateFileStorage(string dataMember, string fileName, CreateFileStorageContext context) {
			// Parameters in the context replace the current ones and clear the cache, so the
			// extract is built from freshly loaded data; null keeps the cached tables.
			if(context.Parameters != null)
				Fill(context.Parameters);
			// For example, Filter "[A] > 1" and FilterString "[B] = 2" give "([A] > 1) And ([B] =
			// 2)"; with only one set the result is "([A] > 1)", and with neither the empty result
			// selects all rows.
			string filter = string.Join(" And ", new[] { Filter, context.FilterString }.Where(f => !string.IsNullOrEmpty(f)).Select(f => "(" + f + ")"));
			DataTable table = GetTable(dataMember);
			ExtractDataFlowStorage.Write(fileName, table, table.Select(filter).OrderBy(table.Rows.IndexOf), context);
		}
		public XElement SaveToXml() {
			var element = new XElement(XmlElementName);
			element.SetAttributeValue("ComponentName", ComponentName);
			element.SetAttributeValue("Name", Name);
			element.SetAttributeValue("Filter", Filter);
			SaveToXml(element);
			if(CalculatedFields.Count > 0)
				element.Add(new XElement("CalculatedFields", CalculatedFields.Select(field => {
					var fieldElement = new XElement("CalculatedField", new XAttribute("Name", field.Name), new XAttribute("Expression", field.Expression));
					// DataMember goes through SetAttributeValue, so a null member is simply
					// omitted; Name and Expression must be non-null because the XAttribute
					// constructor rejects null values.
					fieldElement.SetAttributeValue("DataMember", field.DataMember);
					return fieldElement;
				})));
			return element;
		}
		public void LoadFromXml(XElement element) {
			ComponentName = (string)element.Attribute("ComponentName");
			// This assignment raises NameChanging, just as setting Name from code does.
			Name = (string)element.Attribute("Name");
			Filter = (string)element.Attribute("Filter");
			LoadFromXmlCore(element);
			XElement fields = element.Element("CalculatedFields");
			if(fields != null)
				foreach(XElement field in fields.Elements("CalculatedField"))
					CalculatedFields.Add(new CalculatedField((string)field.Attribute("DataMember"), (string)field.Attribute("Expression"), (string)field.Attribute("Name")));
			// The cache is cleared last, so tables reload under the settings just read.
			tables.Clear();
		}
		protected virtual void SaveToXml(XElement element) { }
		protected virtual void LoadFromXmlCore(XElement element) { }
	}

	/// <summary>A data source over an extract file, which also records how the extract was made.</summary>
	public class DashboardExtractDataSource : DashboardDataSource {
		internal const string XmlName = "ExtractFileDataSource";
		public DashboardExtractDataSource() { }
		public DashboardExtractDataSource(string fileName) { FileName = fileName; }
		public string FileName { get; set; }
		public ExtractSourceOptions ExtractSourceOptions { get; } = new ExtractSourceOptions();
		protected override string XmlElementName { get { return XmlName; } }
		/// <summary>
		/// Both dataMember and parameters are ignored: every member is read from the same file.
		/// </summary>
		protected override DataTable LoadTable(string dataMember, IList<IParameter> parameters) {
			using(ExtractDataFlowStorage storage = ExtractDataFlowStorage.Create(FileName))
				return storage.Table;
		}
		protected override void SaveToXml(XElement element) {
			element.SetAttributeValue("FileName", FileName);
			ExtractSourceOptions.SaveToXml(element);
		}
		protected override void LoadFromXmlCore(XElement element) {
			FileName = (string)element.Attribute("FileName");
			ExtractSourceOptions.LoadFromXml(element);
		}
	}

	/// <summary>A data source whose data members are named SQL queries run over a SQL Server connection.</summary>
	public class DashboardSqlDataSource : DashboardDataSource {
		internal const string XmlName = "SqlDataSource";
		public string ConnectionString { get; set; }
		public List<SqlQuery> Queries { get; } = new List<SqlQuery>();
		protected override string XmlElementName { get { return XmlName; } }
		protected override DataTable LoadTable(string dataMember, IList<IParameter> parameters) {
			// First throws InvalidOperationException when no query has that exact name.
			SqlQuery query = Queries.First(q => q.Name == dataMember);
			using(var adapter = new SqlDataAdapter(query.Sql, ConnectionString)) {
				foreach(IParameter parameter in parameters)
					adapter.SelectCommand.Parameters.AddWithValue("@" + parameter.Name, parameter.Value ?? DBNull.Value);
				var table = new DataTable(dataMember);
				adapter.Fill(table);
				return table;
			}
		}
		protected override void SaveToXml(XElement element) {
			element.SetAttributeValue("ConnectionString", ConnectionString);
			// Each query is written as a Query element with a Name attribute, and its SQL is the
			// element's text.
			element.Add(Queries.Select(q => new XElement("Query", new XAttribute("Name", q.Name), q.Sql)));
		}
		protected override void LoadFromXmlCore(XElement element) {
			ConnectionString = (string)element.Attribute("ConnectionString");
			// AddRange appends, so queries already in the list are kept.
			Queries.AddRange(element.Elements("Query").Select(q => new SqlQuery((string)q.Attribute("Name"), q.Value)));
		}
	}
	public class SqlQuery {
		public SqlQuery(string name, string sql) {
			Name = name;
			Sql = sql;
		}
		public string Name { get; set; }
		public string Sql { get; set; }
	}

	public class CalculatedField {
		public CalculatedField(string dataMember, string expression, string name) {
			DataMember = dataMember;
			Expression = expression;
			Name = name;
		}
		public string DataMember { get; set; }
		public string Expression { get; set; }
		/// <summary>
		/// Returns Expression unchanged.
		/// </summary>
		public string FinalExpression { get { return Expression; } }
		public string Name { get; set; }
	}
	public class CalculatedFieldCollection : Collection<CalculatedField> { }

	public class DashboardParameter : IParameter {
		public string Name { get; set; }
		public Type Type { get; set; } = typeof(string);
		public object Value { get; set; }
		public void SaveToXml(XElement element) {
			element.SetAttributeValue("Name", Name);
			// Only the full name is written; on load, Type.GetType resolves a name that is not
			// assembly-qualified only from the calling assembly or mscorlib.
			element.SetAttributeValue("Type", Type.FullName);
			// Invariant culture keeps the text independent of the machine's locale; for example,
			// 1.5 is always written as "1.5".
			element.SetAttributeValue("Value", Convert.ToString(Value, CultureInfo.InvariantCulture));
		}
		public void LoadFromXml(XElement element) {
			Name = (string)element.Attribute("Name");
			Type = Type.GetType((string)element.Attribute("Type"));
			string value = (string)element.Attribute("Value");
			// A missing attribute leaves Value null; otherwise the text is converted to Type, so
			// "1.5" with Double gives 1.5.
			Value = value == null ? null : Convert.ChangeType(value, Type, CultureInfo.InvariantCulture);
		}
	}
	public class DashboardParameterCollection : List<DashboardParameter> { }

	[AttributeUsage(AttributeTargets.Property)]
	public sealed class DataFieldsBrowserAttribute : Attribute {
		public DataFieldsBrowserAttribute(DataFieldsBrowserDisplayMode displayMode) { DisplayMode = displayMode; }
		public DataFieldsBrowserDisplayMode DisplayMode { get; }
	}
	public class ValidateDashboardCustomSqlQueryEventArgs : EventArgs { }
}
