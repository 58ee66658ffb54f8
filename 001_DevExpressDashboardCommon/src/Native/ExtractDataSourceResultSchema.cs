/*
 * Describes the columns of an extract as a flat ITypedList, with names and types taken from an
 * IDataFlowStorage or from supplied arrays. It exposes one read-only property descriptor per
 * column for data binding, and each descriptor reads its value from an object[] row by the
 * column's index.
 */
using System;
using System.ComponentModel;
#pragma warning disable 0436
using DevExpress.DashboardCommon.DataProcessing;
using System.Linq;

namespace DevExpress.DashboardCommon.Native {

	public class ExtractDataSourceResultSchema : ITypedList {
		string[]           names;
		Type[]             types;
		int                count;
		string             listName;

		public ExtractDataSourceResultSchema(IDataFlowStorage storage, string listName) {
			this.listName = listName;
			// The storage is enumerated twice, once to count and once to copy, so both passes must
			// yield the same columns in the same order.
			count = storage.Count();
			names = new string[count];
			types = new Type[count];

			var i = 0;
			foreach (var col in storage) {
				names[i] = col.Name;
				types[i] = col.Type;
				i++;
			}
		}
		public ExtractDataSourceResultSchema(string[] names, Type[] types, string listName) {
			this.listName = listName;
			this.names = names;
			this.types = types;
			// The arrays are kept as given, not copied. Count comes from names, so types must be
			// at least as long.
			this.count = names.Length;
		}
		public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] listAccessors) {
			// Only the top level has properties, and any list accessor gets an empty collection,
			// so no nested lists are exposed.
			if (listAccessors == null) {
				PropertyDescriptor[] descriptors = new PropertyDescriptor[count];
				for (int i = 0; i < count; i++) {
					descriptors[i] = new ExtractFileResultSchemaPropertyDescriptor(names[i], i, types[i]);
				}
				return new PropertyDescriptorCollection(descriptors);
			}
			return new PropertyDescriptorCollection(new PropertyDescriptor[0]);
		}
		public string GetListName(PropertyDescriptor[] listAccessors) {
			return listName;
		}
	}

	public class ExtractFileResultSchemaPropertyDescriptor : PropertyDescriptor {
		int i;
		Type type;
		public ExtractFileResultSchemaPropertyDescriptor(string name, int i, Type type)
			: base(name, null) {
			this.i = i;
			this.type = type;
		}
		public override bool CanResetValue(object component) {
			return false;
		}
		public override Type ComponentType { get { return typeof(ExtractDataSourceResultSchema); } }
		public override object GetValue(object component) {
			// The component must be an object[] row laid out in column order, so the descriptor
			// for column 2 returns row[2].
			return ((object[])component)[i];
		}
		public override bool IsReadOnly { get { return true; } }
		public override Type PropertyType { get { return type; } }
		public override void ResetValue(object component) {
			throw new NotSupportedException();
		}
		public override void SetValue(object component, object value) {
			throw new NotSupportedException();
		}
		public override bool ShouldSerializeValue(object component) {
			return false;
		}
	}
}
