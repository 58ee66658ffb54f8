/*
 * Text box dashboard item that keeps its content in a rich-edit document model, with a cached RTF
 * string beside it. The Rtf, Text and InnerRtf setters import content into the model and refresh
 * the cache, raising a view change. The cache and the Values measures are what get saved to XML,
 * and loading goes back through InnerRtf. CreateViewModel renders the RTF to HTML on a separate
 * document server. There, each document variable is resolved by querying the item's measures and
 * taking the display text of the measure whose ID matches the variable name. Links with data or
 * javascript schemes are rendered with an empty URI.
 */
using System;
using System.Collections.Generic;
using DevExpress.Compatibility.System.ComponentModel;
using DevExpress.DashboardCommon.Native;
using DevExpress.Data;
using System.Xml.Linq;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.Model;
using DevExpress.XtraRichEdit.Internal;
using DevExpress.XtraRichEdit.Utils;
using DevExpress.XtraPrinting.Export.Rtf;
using DevExpress.XtraPrinting.Native.RichText;
using DevExpress.XtraRichEdit.API.Native;
using DevExpress.XtraRichEdit.Services;
using DevExpress.XtraRichEdit.Services.Implementation;
using DevExpress.DashboardCommon.ViewModel;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.Localization;
using DevExpress.Utils;
using DevExpress.Utils.Extensions;
using System.ComponentModel;
using System.ComponentModel.Design;
using DevExpress.DashboardCommon.Fittings;
using System.Linq;
using System.Drawing;
using DevExpress.DashboardCommon.Internal;
using System.Text;
using System.Text.RegularExpressions;

namespace DevExpress.DashboardCommon {
	[DashboardItemType("TEXT")]
	public class TextBoxDashboardItem : DataDashboardItem {
		#region consts
		const string xmlValues = "Values";
		const string xmlValue = "Value";
		const string xmlText = "Text";
		#endregion
		
		/// <summary>
		/// Holds the live content. Text always reads from it, and Rtf reads from it when no RTF is
		/// cached.
		/// </summary>
		readonly DocumentModel documentModel;
		readonly MeasureCollection values = new MeasureCollection();
		/// <summary>
		/// Cached RTF. Null means Rtf is regenerated from the document model, and only non-empty
		/// values are written to XML.
		/// </summary>
		string innerRtf;
		[TypeConverter("DevExpress.DashboardWin.Design.RtfTypeConverter,DevExpress.Dashboard.v16.1.Win.Design"), 
		Editor("DevExpress.DashboardWin.Design.RtfEditor,DevExpress.Dashboard.v16.1.Win.Design", typeof(System.Drawing.Design.UITypeEditor)), 
		Category("Data"), DevExpressDashboardCoreLocalizedDescription("TextBoxDashboardItemRtf"), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public string Rtf {
			// The cached string is returned verbatim, so RTF passed to the setter reads back
			// exactly as given rather than as re-exported by the model.
			get { return innerRtf ?? GetDocumentRtf(); }
			set {
				// RTF input is imported into the model and cached as given. Other text goes
				// through SetText, which loses any formatting. Null or empty input resets only
				// when something is cached, so clearing an already default item raises no change.
				if(!string.IsNullOrEmpty(value)) {
					if(RtfTags.IsRtfContent(value)) {
						XtraRichTextEditHelper.ImportRtfTextToDocManager(value, documentModel);
						SetInnerRtf(value);
					} else 
						SetText(value);
				} else {
					if(!string.IsNullOrEmpty(innerRtf)) {
						SetDefault();
					}
				}
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Category("Data"), DevExpressDashboardCoreLocalizedDescription("TextBoxDashboardItemText")]
		public string Text {
			get { return XtraRichTextEditHelper.GetTextFromDocManager(documentModel); }
			set {
				// Non-empty text replaces the whole content as plain text, dropping formatting. An
				// empty value resets only when RTF is cached.
				if(!string.IsNullOrEmpty(value))
					SetText(value);
				else {
					if(!string.IsNullOrEmpty(innerRtf)) {
						SetDefault();
					}
				}
			}
		}
		[DefaultValue(null), Browsable(false), EditorBrowsable(EditorBrowsableState.Never), Localizable(true)]
		public string InnerRtf {
			get {
				return innerRtf;
			}
			set {
				// Routed through Rtf so the document model stays in step with the cache, which
				// lets XML loading rebuild the model.
				Rtf = value;
			}
		}
		[EditorAttribute("DevExpress.DashboardWin.Design.NotifyingCollectionEditor,DevExpress.Dashboard.v16.1.Win.Design", typeof(System.Drawing.Design.UITypeEditor)),
		Category("Data"),
			DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
			DevExpressDashboardCoreLocalizedDescription("TextBoxDashboardItemValues")]
		public MeasureCollection Values {
			get { return values; }
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("Interactivity"), 
		DevExpressDashboardCoreLocalizedDescription("TextBoxDashboardItemInteractivityOptions"), TypeConverter("DevExpress.DashboardWin.Design.DisplayNameObjectConverter,DevExpress.Dashboard.v16.1.Win.Design")]
		public FilterableDashboardItemInteractivityOptions InteractivityOptions {
			get { return InteractivityOptionsBase; }
		}
		/// <summary>
		/// True even when the base has no data items but Values holds measures.
		/// </summary>
		protected internal override bool HasDataItems { get { return base.HasDataItems || values.Count > 0; } }
		protected internal override string CaptionPrefix {
			get { return DashboardLocalizer.GetString(DashboardStringId.DefaultNameTextBoxItem); }
		}
		internal DocumentModel DocumentModel { get { return documentModel; } }
		protected override IEnumerable<DataDashboardItemDescription> ItemDescriptions {
			get {
				yield return new DataDashboardItemDescription(DashboardLocalizer.GetString(DashboardStringId.DescriptionValues), DashboardLocalizer.GetString(DashboardStringId.DescriptionItemValue), ItemKind.Measure, values);
			}
		}
		public TextBoxDashboardItem()
			: base() {
			this.documentModel = new DocumentModel(RichEditDocumentFormatsDependecies.CreateDocumentFormatsDependecies());
			this.documentModel.BehaviorOptions.DocumentPropertiesAutoUpdate = false;
			// Adding or removing measures in Values is forwarded to the base data-item
			// bookkeeping.
			this.values.CollectionChanged += (sender, e) => OnDataItemsChanged(e.AddedItems, e.RemovedItems);
		}
		void ImportPlainText(string text) {
			TextManipulatorHelper.SetText(documentModel.MainPieceTable, text);
		}
		/// <summary>
		/// Nulling the cache makes Rtf fall back to the now empty document model.
		/// </summary>
		void SetDefault() {
			ImportPlainText(string.Empty);
			SetInnerRtf(null);
		}
		string GetDocumentRtf() {
			return XtraRichTextEditHelper.GetRtfFromDocManager(documentModel);
		}
		void SetInnerRtf(string newRtf) {
			// Notifies only on an actual change, so setting the same RTF twice raises no second
			// view change.
			if(newRtf != innerRtf) {
				innerRtf = newRtf;
				OnChanged(ChangeReason.View);
			}
		}
		void SetText(string text) {
			// Import must come first, so that the RTF read back from the model reflects the new
			// text.
			ImportPlainText(text);
			SetInnerRtf(GetDocumentRtf());
		}
		protected internal override DashboardItemViewModel CreateViewModel() {
			TextBoxDashboardItemViewModel viewModel = new TextBoxDashboardItemViewModel(this);
			string rtf = this.Rtf;
			if(!string.IsNullOrEmpty(rtf)) {
				// Each character is encoded as one ASCII byte before base64, which is the form the
				// view model carries alongside the HTML.
				var encoding = new ASCIIEncoding();
				viewModel.Base64Rtf = Convert.ToBase64String(encoding.GetBytes(rtf));
			}
			// A separate server renders HTML, so field evaluation and the hyperlink filter do not
			// touch this item's own document model.
			var server = new InternalRichEditDocumentServer(RichEditDocumentFormatsDependecies.CreateDocumentFormatsDependecies());
			server.CalculateDocumentVariable += Server_CalculateDocumentVariable;
			server.ReplaceService<IHyperlinkUriProviderService>(new DashboardHyperlinkUriProviderService());
			server.Document.RtfText = rtf;
			server.Document.DefaultCharacterProperties.ForeColor = Color.Magenta;
			viewModel.Html = server.HtmlText;
			return viewModel;
		}
		internal override bool IsCalculationSupported() {
			return false;
		}
		protected override void ConfigureDashboardItemDataDescription(DashboardItemDataDescription description) {
			base.ConfigureDashboardItemDataDescription(description);
			Values.ForEach(value => description.AddMeasure(value));
		}
		/// <summary>
		/// A text box has no dimension slots, so every dimension role of the source description
		/// goes to HiddenDimensions. Tooltip measures become hidden, and the main measures are
		/// assigned to Values.
		/// </summary>
		internal override void AssignDashboardItemDataDescriptionCore(DashboardItemDataDescription description) {
			base.AssignDashboardItemDataDescriptionCore(description);
			AssignDimension(description.Latitude, HiddenDimensions);
			AssignDimension(description.Longitude, HiddenDimensions);
			HiddenDimensions.AddRange(description.MainDimensions);
			HiddenDimensions.AddRange(description.AdditionalDimensions);
			AssignDimension(description.SparklineArgument, HiddenDimensions);
			HiddenDimensions.AddRange(description.TooltipDimensions);
			AssignDimension(description.ImageDimension, HiddenDimensions);
			HiddenMeasures.AddRange(description.TooltipMeasures);
			description.Measures.ForEach(measure => AssignMeasure(measure, Values));
		}
		protected internal override void SaveToXml(XElement element) {
			base.SaveToXml(element);
			// The Text element is written only when RTF is cached. Values are always written after
			// it.
			if(!string.IsNullOrEmpty(innerRtf)) {
				XElement textElement = new XElement(xmlText);
				textElement.Value = innerRtf;
				element.Add(textElement);
			}
			values.SaveToXml(element, xmlValues, xmlValue);
		}
		protected internal override void LoadFromXmlInternal(XElement element) {
			base.LoadFromXmlInternal(element);
			// Values load before the text. When no Text element exists, the element's own text
			// content is used, since XElement.Value concatenates descendant text.
			values.LoadFromXml(element, xmlValues, xmlValue);
			XElement textElement = element.Element(xmlText);
			if(textElement != null)
				this.InnerRtf = textElement.Value.Replace("\n", "\r\n");
			else if(!String.IsNullOrEmpty(element.Value))
				this.InnerRtf = element.Value.Replace("\n", "\r\n");
		}
		protected override void OnEndLoading() {
			base.OnEndLoading();
			// Loaded measures are resolved against the data item repository only once loading
			// ends.
			values.OnEndLoading(DataItemRepository, this);
		}
		protected override FilterableDashboardItemInteractivityOptions CreateInteractivityOptions() {
			return new FilterableDashboardItemInteractivityOptions(false);
		}
		protected override IEnumerable<Measure> GetQueryVisibleMeasures() {
			return values;
		}
		protected override void CreateDataQueryInternal(SliceDataQueryBuilder queryBuilder) {
			// A single slice with no dimensions, so the query groups by nothing and the measures
			// come back ungrouped, on empty axes.
			queryBuilder.AddSlice(new List<Dimension>(), Values);
			queryBuilder.SetAxes(new List<Dimension>(), new Dimension[] { });
		}
		protected override void GetMetadataInternal(MetadataBuilder builder) {
			base.GetMetadataInternal(builder);
			foreach (var measure in values) {
				builder.AddMeasure(measure);
			}
		}
		protected override SummaryTypeInfo GetSummaryTypeInfo(Measure measure) {
			// Measures in Values report the text summary type, and others fall back to the base
			// rules.
			if (Values.Contains(measure)) {
				return SummaryTypeInfo.Text;
			}
			return base.GetSummaryTypeInfo(measure);
		}
		/// <summary>
		/// Runs once per document variable. Each call opens a data session, builds the item's query
		/// with no parameters and fetches fresh slice data. A variable whose name equals a
		/// measure's ID gets that measure's display text.
		/// </summary>
		void Server_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e) {
			var session =
				DashboardCommon.DataProcessing.DataSessionFactory.Default.RequestSession(DashboardCommon.Server.DataManager.CreateDataSourceModel(new DataSourceInfo(DataSource, DataMember), null));
			var query = (this as Native.ISliceDataQueryProvider).GetDataQuery(new DataQueryParameters(new ParametersProvider(new IParameter[0])));
			var data = session.GetData(query).SliceData;
			var dataProvider = new MultiDimensionalDataProvider(this, data, Dashboard);
			var viewerData = dataProvider.Data;
			var descriptor = viewerData.GetMeasureDescriptorByID(e.VariableName);
			if (descriptor != null) {
				e.Value = viewerData.GetValue(descriptor).DisplayText;
			}
			// Marked handled even when no measure matches, so an unmatched variable keeps whatever
			// Value the event arguments already hold.
			e.Handled = true;
		}
	}

	/// <summary>
	/// Link URI provider that returns an empty URI for data and javascript links and defers to the
	/// base provider otherwise.
	/// </summary>
	class DashboardHyperlinkUriProviderService : HyperlinkUriProviderService {
		public override string GetUri(HyperlinkInfo hyperlinkInfo) {
			// Case-insensitive and tolerant of spaces, so " JavaScript : x" matches while "https:"
			// does not.
			var regex = new System.Text.RegularExpressions.Regex(@"^\s*(data|javascript)\s*:\s*", RegexOptions.CultureInvariant | RegexOptions.IgnoreCase);
			if (regex.IsMatch(hyperlinkInfo.NavigateUri))
				return string.Empty;
			return base.GetUri(hyperlinkInfo);
		}
	}
}
