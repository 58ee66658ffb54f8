/*
 * Declares a binary serialization contract with paired write and read methods, and an aggregation
 * record keyed by summary type.
 */
namespace DevExpress.DashboardCommon.Native {
    using System.Collections;
    using System.Collections.Generic;
    using DevExpress.Data;

    public interface IBinarySerializable {
        void Serialize(DevExpress.Data.IO.TypedBinaryWriter writer);
        void Deserialize(DevExpress.Data.IO.TypedBinaryReader reader);
    }
    public interface IAggregationInfo {
        decimal Argument { get; }
        IEnumerable<SummaryItemTypeEx> Types { get; }        
        /// <summary>
        /// The indexer is settable, so values per summary type are stored as well as read.
        /// </summary>
        object this[SummaryItemTypeEx type] { get; set; }
    }


}
