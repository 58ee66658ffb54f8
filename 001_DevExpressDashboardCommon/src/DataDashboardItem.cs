/*
 * Models a dashboard item bound to a data source and data member, and keeps its data items in a
 * per-item repository that gives each one a unique name. The hidden dimension and measure
 * collections raise change events, which the item passes into the repository and then into its own
 * Changed event, so every item added to a collection is also named there. Saving writes the data
 * source's component name, the data member, each data item in full under DataItems, and the
 * collections only as lists of unique names. Loading reads all of that before OnEndLoading turns
 * the names back into collection entries.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.ViewModel;

namespace DevExpress.DashboardCommon {
	/// <summary>A dashboard item bound to a data member of a data source, with its own data items.</summary>
	public abstract class DataDashboardItem : ISliceDataQueryProvider {
		const string xmlDataSource = "DataSource";
		const string xmlDataMember = "DataMember";
		/// <summary>
		/// Owns every data item of this item by unique name; the hidden collections hold the same
		/// objects and refer to them by that name in XML.
		/// </summary>
		readonly DataItemRepository dataItemRepository = new DataItemRepository();
		FilterableDashboardItemInteractivityOptions interactivityOptions;
		IDashboardDataSource dataSource;
		/// <summary>
		/// Component name read from XML; the DataSource getter looks it up in Dashboard.DataSources
		/// only while no data source has been set directly.
		/// </summary>
		string dataSourceName;

		protected DataDashboardItem() {
			// Both collections feed the repository, so an item added to either gets an ActualId
			// before anything is saved; without these handlers collection entries would have no
			// name to be written under.
			HiddenDimensions.CollectionChanged += (sender, e) => OnDataItemsChanged(e.AddedItems, e.RemovedItems);
			HiddenMeasures.CollectionChanged += (sender, e) => OnDataItemsChanged(e.AddedItems, e.RemovedItems);
		}
		public event EventHandler<ChangedEventArgs> Changed;
		/// <summary>The dashboard whose data sources resolve the data source name read from XML.</summary>
		public Dashboard Dashboard { get; set; }
		public IDashboardDataSource DataSource {
			// A directly set source wins; otherwise the first dashboard source whose ComponentName
			// equals the loaded name, or null when Dashboard is null or none matches.
			get { return dataSource ?? Dashboard?.DataSources.FirstOrDefault(ds => ds.ComponentName == dataSourceName); }
			// Raises Changed with RawData; the loaded name is kept but is not consulted while this
			// field is non-null.
			set { dataSource = value; OnChanged(ChangeReason.RawData); }
		}
		public string DataMember { get; set; }
		public DimensionCollection HiddenDimensions { get; } = new DimensionCollection();
		public MeasureCollection HiddenMeasures { get; } = new MeasureCollection();
		internal DataItemRepository DataItemRepository { get { return dataItemRepository; } }
		protected FilterableDashboardItemInteractivityOptions InteractivityOptionsBase {
			// Created on first read through the overridable factory and then kept, so an override
			// of CreateInteractivityOptions matters only before that first read.
			get { return interactivityOptions ?? (interactivityOptions = CreateInteractivityOptions()); }
		}
		/// <summary>
		/// Only the hidden collections count here; subclasses with their own collections override
		/// this.
		/// </summary>
		protected internal virtual bool HasDataItems { get { return HiddenDimensions.Count > 0 || HiddenMeasures.Count > 0; } }
		protected internal abstract string CaptionPrefix { get; }
		protected virtual IEnumerable<DataDashboardItemDescription> ItemDescriptions { get { yield break; } }
		/// <summary>
		/// Null when the class lacks DashboardItemTypeAttribute, and then SaveToXml throws, since
		/// XAttribute does not accept a null value.
		/// </summary>
		string ItemType { get { return GetType().GetCustomAttribute<DashboardItemTypeAttribute>()?.ItemType; } }

		protected internal abstract DashboardItemViewModel CreateViewModel();
		/// <summary>
		/// Each call builds a new view model through the subclass; nothing is cached.
		/// </summary>
		public DashboardItemViewModel GetViewModel() { return CreateViewModel(); }
		internal virtual bool IsCalculationSupported() { return true; }
		protected virtual FilterableDashboardItemInteractivityOptions CreateInteractivityOptions() {
			return new FilterableDashboardItemInteractivityOptions(false);
		}
		protected void OnChanged(ChangeReason reason) {
			Changed?.Invoke(this, new ChangedEventArgs(reason));
		}
		/// <summary>
		/// Removals reach the repository before additions, so when SetItem replaces an item with
		/// another carrying the same ActualId, say DataItem0, the newcomer keeps DataItem0 instead
		/// of being renamed to the next free name.
		/// </summary>
		protected void OnDataItemsChanged(IEnumerable<DataItem> addedItems, IEnumerable<DataItem> removedItems) {
			foreach(DataItem item in removedItems)
				dataItemRepository.Remove(item);
			foreach(DataItem item in addedItems)
				dataItemRepository.Add(item);
			OnChanged(ChangeReason.RawData);
		}
		/// <summary>
		/// Null is skipped, so callers can pass an optional dimension straight through.
		/// </summary>
		protected void AssignDimension(Dimension dimension, DimensionCollection dimensions) {
			if(dimension != null)
				dimensions.Add(dimension);
		}
		protected void AssignMeasure(Measure measure, MeasureCollection measures) {
			if(measure != null)
				measures.Add(measure);
		}

		#region data description
		internal DashboardItemDataDescription CreateDashboardItemDataDescription() {
			var description = new DashboardItemDataDescription();
			ConfigureDashboardItemDataDescription(description);
			return description;
		}
		/// <summary>
		/// Base roles: hidden dimensions become additional dimensions and hidden measures become
		/// tooltip measures; overrides add the roles of their own data items.
		/// </summary>
		protected virtual void ConfigureDashboardItemDataDescription(DashboardItemDataDescription description) {
			description.AdditionalDimensions.AddRange(HiddenDimensions);
			description.TooltipMeasures.AddRange(HiddenMeasures);
		}
		/// <summary>
		/// Receives a description built by another item; the base takes nothing over.
		/// </summary>
		internal virtual void AssignDashboardItemDataDescriptionCore(DashboardItemDataDescription description) {
		}
		#endregion

		#region query and metadata
		SliceDataQuery ISliceDataQueryProvider.GetDataQuery(DataQueryParameters parameters) {
			var builder = new SliceDataQueryBuilder();
			// The subclass adds slices and axes to the builder; the base adds none, so a plain
			// item yields a query with no slices.
			CreateDataQueryInternal(builder);
			return builder.Build(parameters);
		}
		protected virtual void CreateDataQueryInternal(SliceDataQueryBuilder queryBuilder) {
		}
		protected virtual IEnumerable<Measure> GetQueryVisibleMeasures() { return HiddenMeasures; }
		protected virtual void GetMetadataInternal(MetadataBuilder builder) {
		}
		protected virtual SummaryTypeInfo GetSummaryTypeInfo(Measure measure) { return SummaryTypeInfo.Number; }
		internal IEnumerable<MeasureDescriptor> GetMeasureDescriptors() {
			var builder = new MetadataBuilder();
			GetMetadataInternal(builder);
			// The Select is lazy, so GetSummaryTypeInfo runs again on each enumeration;
			// MultiDimensionalData copies the result once with ToList.
			return builder.Measures.Select(measure => new MeasureDescriptor(measure, GetSummaryTypeInfo(measure)));
		}
		#endregion

		#region XML
		public XElement SaveToXml() {
			// Root element named Item whose Type comes from the class attribute; the rest is
			// written by the overridable SaveToXml(XElement).
			var element = new XElement("Item", new XAttribute("Type", ItemType));
			SaveToXml(element);
			return element;
		}
		/// <summary>
		/// Two phases: LoadFromXmlInternal reads data items and collection names, then OnEndLoading
		/// turns the names into objects; in the other order the names would not yet be read and the
		/// collections would stay empty.
		/// </summary>
		public void LoadFromXml(XElement element) {
			LoadFromXmlInternal(element);
			OnEndLoading();
		}
		protected internal virtual void SaveToXml(XElement element) {
			// Only the component name is stored; on load it is matched against the Dashboard's
			// data sources.
			if(DataSource != null)
				element.Add(new XAttribute(xmlDataSource, DataSource.ComponentName));
			if(DataMember != null)
				element.Add(new XAttribute(xmlDataMember, DataMember));
			// The repository writes each data item in full under DataItems; the collections below
			// write only UniqueName references to them.
			dataItemRepository.SaveToXml(element);
			HiddenDimensions.SaveToXml(element, "HiddenDimensions", "Dimension");
			HiddenMeasures.SaveToXml(element, "HiddenMeasures", "Measure");
		}
		protected internal virtual void LoadFromXmlInternal(XElement element) {
			// Kept as a name and resolved on each DataSource read, so Dashboard may be set before
			// or after loading as long as it is set before DataSource is read.
			dataSourceName = (string)element.Attribute(xmlDataSource);
			DataMember = (string)element.Attribute(xmlDataMember);
			dataItemRepository.LoadFromXml(element);
			HiddenDimensions.LoadFromXml(element, "HiddenDimensions", "Dimension");
			HiddenMeasures.LoadFromXml(element, "HiddenMeasures", "Measure");
		}
		protected virtual void OnEndLoading() {
			// Resolves the names read earlier; each AddRange goes through the change handlers,
			// raising Changed once per item and re-adding the item to the repository under the
			// name it already has.
			HiddenDimensions.OnEndLoading(dataItemRepository, this);
			HiddenMeasures.OnEndLoading(dataItemRepository, this);
		}
		#endregion
	}

	/// <summary>Holds the data sources that items refer to by name.</summary>
	public class Dashboard {
		public List<IDashboardDataSource> DataSources { get; } = new List<IDashboardDataSource>();
	}

	[AttributeUsage(AttributeTargets.Class)]
	public sealed class DashboardItemTypeAttribute : Attribute {
		public DashboardItemTypeAttribute(string itemType) { ItemType = itemType; }
		public string ItemType { get; }
	}

	public class FilterableDashboardItemInteractivityOptions {
		public FilterableDashboardItemInteractivityOptions(bool ignoreMasterFilters) { IgnoreMasterFilters = ignoreMasterFilters; }
		public bool IgnoreMasterFilters { get; set; }
	}

	/// <summary>A field of the data member that an item shows; ActualId names it within the item.</summary>
	public abstract class DataItem {
		protected DataItem(string dataMember) { DataMember = dataMember; }
		public string DataMember { get; set; }
		public string ActualId { get; internal set; }
		internal virtual XElement SaveToXml() {
			// A null DataMember is written as an empty string, so it loads back as empty rather
			// than null; ActualId must be set, which Add of the repository does for every item it
			// holds.
			return new XElement(GetType().Name, new XAttribute("UniqueName", ActualId), new XAttribute("DataMember", DataMember ?? ""));
		}
		internal static DataItem LoadFromXml(XElement element) {
			string dataMember = (string)element.Attribute("DataMember");
			// An element named Measure becomes a Measure with its SummaryType; any other element
			// name becomes a Dimension. Enum.Parse throws when the SummaryType or GroupInterval
			// attribute is missing or is not a member name.
			DataItem item = element.Name.LocalName == nameof(Measure)
				? new Measure(dataMember, (SummaryItemTypeEx)Enum.Parse(typeof(SummaryItemTypeEx), (string)element.Attribute("SummaryType")))
				: (DataItem)new Dimension(dataMember) { DateTimeGroupInterval = (DateTimeGroupInterval)Enum.Parse(typeof(DateTimeGroupInterval), (string)element.Attribute("GroupInterval")) };
			item.ActualId = (string)element.Attribute("UniqueName");
			return item;
		}
	}
	public class Measure : DataItem {
		public Measure(string dataMember, SummaryItemTypeEx summaryType = SummaryItemTypeEx.Sum) : base(dataMember) { SummaryType = summaryType; }
		public SummaryItemTypeEx SummaryType { get; set; }
		internal override XElement SaveToXml() {
			XElement element = base.SaveToXml();
			element.Add(new XAttribute("SummaryType", SummaryType));
			return element;
		}
	}
	public class Dimension : DataItem {
		public Dimension(string dataMember) : base(dataMember) { }
		/// <summary>
		/// Year until set, since it is the enum's zero value.
		/// </summary>
		public DateTimeGroupInterval DateTimeGroupInterval { get; set; }
		internal override XElement SaveToXml() {
			XElement element = base.SaveToXml();
			element.Add(new XAttribute("GroupInterval", DateTimeGroupInterval));
			return element;
		}
	}

	public class DataItemsChangedEventArgs : EventArgs {
		public DataItemsChangedEventArgs(IEnumerable<DataItem> addedItems, IEnumerable<DataItem> removedItems) {
			AddedItems = addedItems;
			RemovedItems = removedItems;
		}
		public IEnumerable<DataItem> AddedItems { get; }
		public IEnumerable<DataItem> RemovedItems { get; }
	}

	/// <summary>A list of data items that reports each change; in XML it keeps only their unique names.</summary>
	public class DataItemCollection<T> : Collection<T> where T : DataItem {
		/// <summary>
		/// Unique names read from XML, waiting for OnEndLoading; null when the XML had no element
		/// for this collection.
		/// </summary>
		List<string> loadedNames;
		public event EventHandler<DataItemsChangedEventArgs> CollectionChanged;
		public void AddRange(IEnumerable<T> items) {
			foreach(T item in items)
				Add(item);
		}
		public void ForEach(Action<T> action) {
			// Iterates a snapshot, so the action may add or remove items of this collection.
			foreach(T item in this.ToList())
				action(item);
		}
		protected override void InsertItem(int index, T item) {
			base.InsertItem(index, item);
			// A single insert reports one added item and none removed.
			Raise(new[] { item }, new T[0]);
		}
		/// <summary>
		/// Replacing reports the new item as added and the old one as removed in the same event.
		/// </summary>
		protected override void SetItem(int index, T item) {
			T old = this[index];
			base.SetItem(index, item);
			Raise(new[] { item }, new[] { old });
		}
		protected override void RemoveItem(int index) {
			T old = this[index];
			base.RemoveItem(index);
			Raise(new T[0], new[] { old });
		}
		protected override void ClearItems() {
			// Copied before clearing so the event can still name every removed item.
			T[] old = this.ToArray();
			base.ClearItems();
			Raise(new T[0], old);
		}
		void Raise(T[] added, T[] removed) {
			CollectionChanged?.Invoke(this, new DataItemsChangedEventArgs(added, removed));
		}
		internal void SaveToXml(XElement element, string collectionName, string itemName) {
			// An empty collection writes no element, which loads back as a null name list and
			// leaves the collection unchanged.
			if(Count > 0)
				element.Add(new XElement(collectionName, this.Select(item => new XElement(itemName, new XAttribute("UniqueName", item.ActualId)))));
		}
		internal void LoadFromXml(XElement element, string collectionName, string itemName) {
			XElement collection = element.Element(collectionName);
			loadedNames = collection?.Elements(itemName).Select(e => (string)e.Attribute("UniqueName")).ToList();
		}
		/// <summary>
		/// Every name must exist in the repository and name an item of type T, or the indexer or
		/// the cast throws. The list is cleared afterwards, so a second call adds nothing.
		/// </summary>
		internal void OnEndLoading(DataItemRepository repository, DataDashboardItem item) {
			if(loadedNames != null)
				AddRange(loadedNames.Select(name => (T)repository[name]));
			loadedNames = null;
		}
	}
	public class MeasureCollection : DataItemCollection<Measure> { }
	public class DimensionCollection : DataItemCollection<Dimension> { }

	/// <summary>The data items of one item by unique name; names are given as DataItem0, DataItem1, ...</summary>
	public class DataItemRepository {
		const string xmlDataItems = "DataItems";
		readonly Dictionary<string, DataItem> items = new Dictionary<string, DataItem>();
		internal DataItem this[string actualId] { get { return items[actualId]; } }
		internal void Add(DataItem item) {
			DataItem present;
			// A new name is given when the item has none or when its name is held by a different
			// object; re-adding the same object keeps its name.
			if(item.ActualId == null || items.TryGetValue(item.ActualId, out present) && present != item) {
				int i = 0;
				// Takes the lowest free DataItemN: with DataItem0 and DataItem2 taken, the item
				// becomes DataItem1.
				while(items.ContainsKey("DataItem" + i))
					i++;
				item.ActualId = "DataItem" + i;
			}
			items[item.ActualId] = item;
		}
		internal void Remove(DataItem item) {
			// Removes only when the stored entry is this very object, so an item never drops
			// another object stored under its name.
			if(item.ActualId != null && items.TryGetValue(item.ActualId, out DataItem present) && present == item)
				items.Remove(item.ActualId);
		}
		internal void SaveToXml(XElement element) {
			// Writes nothing when there are no items, and LoadFromXml then finds no DataItems
			// element and adds nothing.
			if(items.Count > 0)
				element.Add(new XElement(xmlDataItems, items.Values.Select(item => item.SaveToXml())));
		}
		internal void LoadFromXml(XElement element) {
			XElement dataItems = element.Element(xmlDataItems);
			// Loaded items go through Add, so their stored names are kept unless two elements
			// share a name, in which case the later one is renamed.
			if(dataItems != null)
				foreach(XElement itemElement in dataItems.Elements())
					Add(DataItem.LoadFromXml(itemElement));
		}
	}

	public enum ItemKind { Measure, Dimension }

	public class DataDashboardItemDescription {
		public DataDashboardItemDescription(string name, string itemName, ItemKind itemKind, IEnumerable<DataItem> dataItems) {
			Name = name;
			ItemName = itemName;
			ItemKind = itemKind;
			DataItems = dataItems;
		}
		public string Name { get; }
		public string ItemName { get; }
		public ItemKind ItemKind { get; }
		public IEnumerable<DataItem> DataItems { get; }
	}

	/// <summary>The data items of an item by role, so that another kind of item can take them over.</summary>
	public class DashboardItemDataDescription {
		public Dimension Latitude { get; set; }
		public Dimension Longitude { get; set; }
		public Dimension SparklineArgument { get; set; }
		public Dimension ImageDimension { get; set; }
		public List<Dimension> MainDimensions { get; } = new List<Dimension>();
		public List<Dimension> AdditionalDimensions { get; } = new List<Dimension>();
		public List<Dimension> TooltipDimensions { get; } = new List<Dimension>();
		public List<Measure> TooltipMeasures { get; } = new List<Measure>();
		public List<Measure> Measures { get; } = new List<Measure>();
		public void AddMeasure(Measure measure) { Measures.Add(measure); }
	}

	/// <summary>How a measure's value is shown: a composite format applied to the value.</summary>
	public sealed class SummaryTypeInfo {
		/// <summary>
		/// Groups thousands and shows at most two decimals: 1234.567 formats as 1,234.57 under the
		/// invariant culture, and 165.5 as 165.5.
		/// </summary>
		public static readonly SummaryTypeInfo Number = new SummaryTypeInfo("{0:#,0.##}");
		public static readonly SummaryTypeInfo Text = new SummaryTypeInfo("{0}");
		SummaryTypeInfo(string format) { Format = format; }
		public string Format { get; }
	}

	public enum DateTimeGroupInterval {
		Year, Quarter, QuarterYear, Month, MonthYear, Day, DayOfYear, DayOfWeek, DayMonthYear, WeekOfYear, WeekOfMonth,
		Hour, DateHour, Minute, DateHourMinute, Second, DateHourMinuteSecond, None
	}
}
