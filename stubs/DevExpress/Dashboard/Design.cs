// Stand-in for DevExpress.Utils.Design (the type converter that shows a collection property) and
// DevExpress.Utils.HashcodeHelper.
using System;
using System.ComponentModel;
using System.Globalization;

namespace DevExpress.Utils.Design {
	/// <summary>Shows a collection as "(Collection)" in a property grid.</summary>
	public partial class CollectionTypeConverter : TypeConverter {
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) {
			return destinationType == typeof(string) && value != null ? "(Collection)" : base.ConvertTo(context, culture, value, destinationType);
		}
	}
}

namespace DevExpress.Utils {
	public static partial class HashcodeHelper {
		/// <summary>Combines the hash codes of the values, null counting as 0.</summary>
		public static int GetCompositeHashCode<T>(params T[] values) {
			int hash = 17;
			foreach(T value in values)
				hash = unchecked(hash * 31 + (value == null ? 0 : value.GetHashCode()));
			return hash;
		}
	}
}
