/*
 * Keeps a registry of XML serializers for dashboard data sources, each pairing an element name and
 * a concrete type with a save delegate and a load delegate. XmlRepository fills one shared
 * repository with the extract and SQL data sources when the class is first used. Saving looks a
 * serializer up by the runtime type of the object, and loading looks it up by the element's name.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace DevExpress.DashboardCommon.Native {
	/// <summary>Saves objects of one type to an element of one name and loads them back.</summary>
	public class XmlSerializer<T> {
		readonly Func<XElement, T> load;
		readonly Func<T, XElement> save;
		public XmlSerializer(string elementName, Type type, Func<T, XElement> save, Func<XElement, T> load) {
			ElementName = elementName;
			Type = type;
			this.save = save;
			this.load = load;
		}
		public string ElementName { get; }
		public Type Type { get; }
		public XElement SaveToXml(T value) { return save(value); }
		public T LoadFromXml(XElement element) { return load(element); }
	}
	public class XmlSerializerRepository<T> {
		readonly List<XmlSerializer<T>> serializers = new List<XmlSerializer<T>>();
		public void Register(XmlSerializer<T> serializer) { serializers.Add(serializer); }
		/// <summary>
		/// Types must match exactly, so a subclass of a registered type finds nothing. With no
		/// match, First throws InvalidOperationException, and when entries are duplicated the
		/// earliest registration wins.
		/// </summary>
		public XmlSerializer<T> GetSerializer(T value) { return serializers.First(s => s.Type == value.GetType()); }
		public XmlSerializer<T> GetSerializer(string elementName) { return serializers.First(s => s.ElementName == elementName); }
	}
	public static class XmlRepository {
		public static XmlSerializerRepository<IDashboardDataSource> DataSourceRepository { get; } = CreateDataSourceRepository();
		static XmlSerializerRepository<IDashboardDataSource> CreateDataSourceRepository() {
			var repository = new XmlSerializerRepository<IDashboardDataSource>();
			repository.Register(Create<DashboardExtractDataSource>(DashboardExtractDataSource.XmlName));
			repository.Register(Create<DashboardSqlDataSource>(DashboardSqlDataSource.XmlName));
			return repository;
		}
		static XmlSerializer<IDashboardDataSource> Create<T>(string elementName) where T : IDashboardDataSource, new() {
			// Loading builds a fresh T through its parameterless constructor and lets it read its
			// own state from the element.
			return new XmlSerializer<IDashboardDataSource>(elementName, typeof(T), ds => ds.SaveToXml(), element => {
				var dataSource = new T();
				dataSource.LoadFromXml(element);
				return dataSource;
			});
		}
	}
	public static class XmlHelper {
		public static T FromString<T>(string value) {
			return (T)Convert.ChangeType(value, typeof(T), CultureInfo.InvariantCulture);
		}
	}
}
