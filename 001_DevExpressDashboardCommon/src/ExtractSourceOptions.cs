/*
 * Holds the settings used to build an extract and reads and writes them as child elements of a
 * given XML element: the source data source, data member, chosen fields, a filter string, a row
 * count and parameters. SaveToXml writes only values that differ from the defaults declared below.
 * LoadFromXml sets only the properties whose elements are present, so an absent element leaves the
 * current value untouched. Elements are found by name, so their order does not matter when
 * loading. The data source is nested inside the ExtractSource element and goes through
 * ExtractDataSourceHelper in both directions.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using DevExpress.Data.Filtering;
using DevExpress.DataAccess;
using DevExpress.DashboardCommon.Native;
using System.ComponentModel;
using System.Drawing.Design;
using DevExpress.Data;
using DevExpress.Utils.Design;
#pragma warning disable 0436
using DevExpress.DataAccess.Native;

namespace DevExpress.DashboardCommon {
	public class ExtractSourceOptions {
		const string xmlExtractSource = "ExtractSource";
		const string xmlFilter = "ExtractSourceFilter";
		const string xmlDataMember = "ExtractSourceDataMember";
		const string xmlDataFields = "ExtractSourceDataFields";
		const string xmlNumberOfRows = "NumberOfRows";
		const string xmlParameters = "Parameters";
		const string xmlParameter = "Parameter";
		const string xmlDataField = "DataField";

		/// <summary>
		/// SaveToXml compares against these defaults, and a property equal to its default produces
		/// no element; for example, RowCount 0 writes no NumberOfRows.
		/// </summary>
		const string DefaultDataFields = null;
		const string DefaultFilter = null;
		const string DefaultDataMember = null;
		const IDashboardDataSource DefaultExtractSource = null;
		const int DefaultNumberOfRows = 0;
		const IEnumerable<IParameter> DefaultParameters = null;

		[DefaultValue(null)]
		[TypeConverter("DevExpress.DashboardWin.Native.ExtractSourceOptionsDataSourceListConverter,DevExpress.Dashboard.v16.1.Win")]
		[Editor("DevExpress.DashboardWin.Native.ListSelectorEditor,DevExpress.Dashboard.v16.1.Win", typeof(UITypeEditor))]
		[Localizable(false)]
		[Category("General")]
		[Browsable(true)]
		public IDashboardDataSource DataSource { get; set; }

		[TypeConverter("DevExpress.DashboardWin.Native.ExtractSourceOptionsDataMemberListConverter,DevExpress.Dashboard.v16.1.Win")]
		[Editor("DevExpress.DashboardWin.Native.ListSelectorEditor,DevExpress.Dashboard.v16.1.Win", typeof(UITypeEditor))]
		[Category("General")]
		[DefaultValue(null)]
		[Browsable(true)]
		[Localizable(false)]
		public string DataMember { get; set; }

		[TypeConverter(typeof(CollectionTypeConverter))]
		[DefaultValue(null)]
		[Category("General")]
		[DataFieldsBrowser(DataFieldsBrowserDisplayMode.Dimensions)]
		[Editor("DevExpress.DashboardWin.Native.ExtractFieldsSelectorEditor,DevExpress.Dashboard.v16.1.Win", typeof(UITypeEditor))]
		[Browsable(true)]
		[Localizable(false)]
		public string[] DataFields { get; set; }

		[DefaultValue(null)]
		[Category("General")]
		[Editor("DevExpress.DashboardWin.Design.ExtractSourceOptionsFilterCriteriaEditor,DevExpress.Dashboard.v16.1.Win.Design", typeof(UITypeEditor))]
		[Localizable(false)]
		[Browsable(true)]
		public string Filter { get; set; }

		[DefaultValue(0)]
		[Category("General")]
		[Localizable(false)]
		[Browsable(true)]
		public int RowCount { get; set; }

		/// <summary>
		/// The collection has no setter, so designer serialization writes its contents rather than
		/// replacing the property.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[DefaultValue(null)]
		[Category("General")]
		[Editor("DevExpress.DashboardWin.Native.ExtractParametersCollectionEditor,DevExpress.Dashboard.v16.1.Win", typeof(UITypeEditor))]
		[Localizable(false)]
		[Browsable(true)]
		public DashboardParameterCollection Parameters {
			get { return parameters; }
		}

		/// <summary>
		/// Created once with the instance and never replaced, so Parameters is never null.
		/// </summary>
		DashboardParameterCollection parameters = new DashboardParameterCollection();

		[EditorBrowsable(EditorBrowsableState.Never)]
		internal void LoadFromXml(XElement element) {
			XElement extractSource = element.Element(xmlExtractSource);
			if (extractSource != null) {
				// Only the first child element is read, and its local name picks the serializer
				// used to rebuild the data source.
				XElement dataSourceElement = extractSource.Elements().FirstOrDefault();
				if (dataSourceElement != null) {
					DataSource = ExtractDataSourceHelper.DeserializeDataSource(dataSourceElement);
				}
			}
			XElement dataMemberElement = element.Element(xmlDataMember);
			if (dataMemberElement != null) {
				DataMember = dataMemberElement.Value;
			}
			XElement filterElement = element.Element(xmlFilter);
			if (filterElement != null) {
				Filter = filterElement.Value;
			}
			XElement dataFieldsElement = element.Element(xmlDataFields);
			if (dataFieldsElement != null) {
				List<string> dataFields = new List<string>();
				foreach (XElement dataFieldElement in dataFieldsElement.Elements(xmlDataField)) {
					dataFields.Add(dataFieldElement.Value);
				}
				// An empty ExtractSourceDataFields element leaves DataFields unchanged, which
				// matches SaveToXml writing no element for an empty array.
				if (dataFields.Count > 0)
					DataFields = dataFields.ToArray();
			}
			XElement rowCountElement = element.Element(xmlNumberOfRows);
			if (rowCountElement != null) {
				// XmlHelper parses the text as an int, so <NumberOfRows>100</NumberOfRows> gives
				// RowCount 100.
				RowCount = XmlHelper.FromString<int>(rowCountElement.Value);
			}
			XElement parametersElement = element.Element(xmlParameters);
			if (parametersElement != null) {
				List<DashboardParameter> parameters = new List<DashboardParameter>();
				foreach (XElement parameterElement in parametersElement.Elements(xmlParameter)) {
					DashboardParameter parameter = new DashboardParameter();
					parameter.LoadFromXml(parameterElement);
					parameters.Add(parameter);
				}
				// Loaded parameters are appended, and anything already in the collection stays.
				Parameters.AddRange(parameters);
			}
		}
		[EditorBrowsable(EditorBrowsableState.Never)] 
		internal void SaveToXml(XElement dataSourceElement) {
			if (!string.Equals(DataMember, DefaultDataMember)) {
				dataSourceElement.Add(new XElement(xmlDataMember, DataMember));
			}
			if (!string.Equals(Filter, DefaultFilter)) {
				dataSourceElement.Add(new XElement(xmlFilter, Filter));
			}
			// The data source is serialized by its repository serializer and wrapped, so
			// LoadFromXml can find it under ExtractSource.
			if(!Object.Equals(DataSource, DefaultExtractSource)) {
				XElement extractSourceElement = new XElement(xmlExtractSource);
				extractSourceElement.Add(ExtractDataSourceHelper.SerializeDataSource(DataSource));
				dataSourceElement.Add(extractSourceElement);
			}
			// A null or zero-length array writes nothing, and the null check comes first so Length
			// is never read on null. With { "A", "B" } this writes one DataField element per
			// entry, in array order.
			if (!Object.Equals(DataFields, DefaultDataFields) && DataFields.Length > 0) {
				XElement dataFieldsElement = new XElement(xmlDataFields);
				dataSourceElement.Add(dataFieldsElement);
				foreach (string dataField in DataFields) {
					dataFieldsElement.Add(new XElement(xmlDataField, dataField));
				}
			}
			if(!Object.Equals(RowCount, DefaultNumberOfRows)) {
				dataSourceElement.Add(new XElement(xmlNumberOfRows, RowCount));
			}
			// Parameters is never null, so this element is always written, even when the
			// collection is empty.
			if(!Object.Equals(Parameters, DefaultParameters)) {
				XElement parametersElement = new XElement(xmlParameters);
				dataSourceElement.Add(parametersElement);
				foreach(IParameter parameter in Parameters) {
					// Only DashboardParameter entries are written, so any other IParameter is
					// skipped and will not come back on load.
					DashboardParameter dashboardParameter = parameter as DashboardParameter;
					if(dashboardParameter != null) {
						XElement parameterElement = new XElement(xmlParameter);
						dashboardParameter.SaveToXml(parameterElement);
						parametersElement.Add(parameterElement);
					}
				}
			}
		}
	}
}
