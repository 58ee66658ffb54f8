/*
 * Caches the single-flow operation that a derived class builds for each pair of data item model
 * and filter context. Each equal pair reaches ResolveCore once, until ClearCache empties the
 * cache.
 */
using DevExpress.DashboardCommon.Native;
using System;
using System.Collections.Generic;

namespace DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor
{
    public abstract class ByDataItemModelFlowSourceBase<TDataItemModel> where TDataItemModel : DataItemModel<TDataItemModel>
    {
        readonly DataItemResolveManager<TDataItemModel> manager;
        /// <summary>
        /// Keyed on context and model together. Tuple compares its items with their own Equals, so
        /// equal models in the same context share one entry.
        /// </summary>
        readonly Dictionary<Tuple<FilterContextType, TDataItemModel>, SingleFlowOperation> opCache = new Dictionary<Tuple<FilterContextType, TDataItemModel>, SingleFlowOperation>();

        protected DataItemResolveManager<TDataItemModel> Manager { get { return manager; } }
        protected ByDataItemModelFlowSourceBase(DataItemResolveManager<TDataItemModel> manager)
        {
            this.manager = manager;
        }
        /// <summary>
        /// Calls ResolveCore only on a cache miss. Whatever it returns, including null, is stored
        /// and handed back on later calls with an equal pair.
        /// </summary>
        public SingleFlowOperation Resolve(TDataItemModel model, FilterContextType filterContextType)
        {
            SingleFlowOperation op;
            Tuple<FilterContextType, TDataItemModel> nKey = new Tuple<FilterContextType, TDataItemModel>(filterContextType, model);
            if (!opCache.TryGetValue(nKey, out op))
            {
                op = ResolveCore(model, filterContextType);
                opCache[nKey] = op;
            }
            return op;
        }
        protected abstract SingleFlowOperation ResolveCore(TDataItemModel model, FilterContextType filterContextType);
        /// <summary>
        /// After this, every Resolve call rebuilds its operation through ResolveCore.
        /// </summary>
        internal void ClearCache()
        {
            opCache.Clear();
        }
        public abstract ByDataItemModelFlowSourceBase<TDataItemModel> Clone(DataItemResolveManager<TDataItemModel> clone);
    }
}
