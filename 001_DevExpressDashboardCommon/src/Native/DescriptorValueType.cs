/*
 * Lists eighteen value kinds for descriptors, covering signed and unsigned integer widths plus
 * String, Object and Unknown.
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using DevExpress.Utils.Serializing;
    using DevExpress.Utils.Serializing.Helpers;
    using DevExpress.Utils;
    
    public enum DescriptorValueType {
        String, Char, DateTime, Bool, Byte, SByte, Short, UShort, Integer, UInteger, Long, ULong, Float, Double, Decimal, Enum, Object, Unknown
    }
}
