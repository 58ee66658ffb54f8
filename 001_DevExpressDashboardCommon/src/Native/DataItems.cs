/*
 * Declares two enums used with data items and a read-only keyed lookup contract.
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using DevExpress.Data;
    using DevExpress.Data.Filtering;
    using DevExpress.Data.Utils;
    using DevExpress.DashboardCommon.Native.Serialization;
    using DevExpress.DataAccess;
    using DevExpress.DataAccess.Native;
    using DevExpress.DataAccess.Native.Data;


    public enum FakeDataAggregateType { Independent, Subcategory, Cartesian }

    public enum DataItemXmlType { Element, Attribute }

    /// <summary>
    /// Exposes only a getter, so through this interface values can be looked up by key but never
    /// stored.
    /// </summary>
    public interface IAssocArray<TKey, TValue> {
        TValue this[TKey index] { get; }
    }
}
