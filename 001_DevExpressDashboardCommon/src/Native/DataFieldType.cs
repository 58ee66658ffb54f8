/*
 * Classifies data field values into ten kinds.
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using System.Xml.Serialization;
    using DevExpress.Data.Utils;
    using DevExpress.DataAccess.Native;
    using DevExpress.DataAccess.Native.Data;
    using DevExpress.DashboardCommon.Native.Serialization;
    using DevExpress.Utils;
    using DevExpress.Utils.Serializing;
    using DevExpress.Utils.Serializing.Helpers;
    /// <summary>
    /// Text is 0 and thus the default; Custom is 8 and Unknown is last at 9.
    /// </summary>
    public enum DataFieldType {
        Text, DateTime, Bool, Integer, Float, Double, Decimal, Enum, Custom, Unknown
    }
}
