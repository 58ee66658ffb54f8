/*
 * Declares the contracts through which dashboard code reaches calculated fields and coloring
 * caches. ICalculatedFieldsProvider only exposes the field collection. ICalculatedFieldsController
 * extends it with change events, name and validity checks, expression type queries and disposal,
 * so a controller can be passed wherever a provider is expected. Two delegates fix the signatures
 * for format rule collection change handlers and for callbacks that return an ISite.
 */
namespace DevExpress.DashboardCommon.Native {
    using System;
    using System.Collections;
    using System.Data.Common;
    using System.Collections.Generic;
    using System.ComponentModel;
    using DevExpress.Data.Filtering.Helpers;
    using DevExpress.Utils.Design;
    using DevExpress.DataAccess.Native.Data;
    using DevExpress.Data;
    using DevExpress.Data.Filtering;

    public delegate void FormatRuleCollectionChangedEventHandler(object sender, FormatRuleCollectionChangedEventArgs e);
    public delegate ISite GetSiteCallback();

    /// <summary>
    /// Three ways to get a ColorRepository: one keyed by item name, one global, and one for the
    /// repository actually in effect for a named item.
    /// </summary>
    public interface IColoringCacheProvider {
        ColorRepository GetLocalColoringCache(string itemName);
        ColorRepository GetGlobalColoringCache();
        ColorRepository GetActualColoringCache(string itemName);
    }

    public interface ICalculatedFieldsProvider {
        CalculatedFieldCollection CalculatedFields { get; }
    }

    /// <summary>
    /// Because it is IDisposable, whoever owns a controller must dispose it, which also lets
    /// subscribers to its five events be released.
    /// </summary>
    public interface ICalculatedFieldsController : ICalculatedFieldsProvider,  IDisposable {
        event EventHandler<DataSourceCalculatedFieldChangedEventArgs> CalculatedFieldChanged;
        event EventHandler<DataSourceCalcFieldCollectionChangedEventArgs> CalculatedFieldsCorrupted;
        event EventHandler<DataSourceCalcFieldCollectionChangedEventArgs> CalculatedFieldCollectionChanged;
        event EventHandler<EventArgs> ConstructTree;
        event EventHandler<EventArgs> CalculatedFieldsChanged;
        bool IsCalculatedFieldNameValid(string name);
        List<CalculatedField> GetAffectedCalculatedFields(List<string> affectedParametersNames);
        void OnParametersChanged(IEnumerable<string> affectedParametersNames);
        void ClearTypesCache();
        bool GetIsCalculatedFieldValid(CalculatedField field);
        /// <summary>
        /// Two overloads: one takes expression, data member and name separately, the other takes a
        /// whole CalculatedField.
        /// </summary>
        Type QueryExpressionType(string expression, string dataMember, string name);
        Type QueryExpressionType(CalculatedField field);
        string GetPatchedFinalExpression(CalculatedField field, Type toType);
    }
}
