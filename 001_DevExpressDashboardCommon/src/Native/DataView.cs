/*
 * Declares contracts for attribute maps, parameter and currency culture providers, and dashboard
 * layout. Layout is a tree of IDashboardLayoutNode objects that a factory creates as groups or
 * items and joins through AddChildNode. A flat layout item is described only by its four edges.
 */
namespace DevExpress.DashboardCommon.Native {
    using System.Collections.Generic;
    using System.Collections;
    using DevExpress.Data;
    using DevExpress.Data.Filtering;
    using DevExpress.Data.Filtering.Helpers;
    using DevExpress.Data.Utils;

    public interface IAttributeMap {
        Dimension AttributeDimension { get; set; }
        string AttributeName { get; set; }
        Measure Value { get; set; }
    }
        
    /// <summary>
    /// Two separate parameter sequences: all parameters and the actual ones.
    /// </summary>
    public interface IActualParametersProvider {
        IEnumerable<DevExpress.Data.IParameter> GetParameters();
        IEnumerable<DevExpress.Data.IParameter> GetActualParameters();
    }

    public interface ICurrencyCultureNameProvider {
        string CurrencyCultureName { get; }
    }

    /// <summary>
    /// ChildNodes has no setter, so children are added only through AddChildNode; Orientation is
    /// nullable and may be left unset.
    /// </summary>
    public interface IDashboardLayoutNode {
        bool IsGroup { get; }
        double Weight { get; set; }
        string DashboardItemName { get; set; }
        DashboardLayoutGroupOrientation? Orientation { get; set; }
        IEnumerable<IDashboardLayoutNode> ChildNodes { get; }
        void AddChildNode(IDashboardLayoutNode node);
    }

    /// <summary>
    /// Whether a node is a group is fixed by which create method made it, since IsGroup is
    /// read-only.
    /// </summary>
    public interface IDashboardLayoutNodeFactory {
        IDashboardLayoutNode CreateGroup();
        IDashboardLayoutNode CreateItem();
    }
    /// <summary>
    /// Four read-only edges as doubles.
    /// </summary>
    public interface IDashboardFlatLayoutItemInfo {
        double Left { get; }
        double Top { get; }
        double Right { get; }
        double Bottom { get; }
    }
}
