/*
 * Resolves field names and data-source-level expressions into flow operations, each through its
 * own cache. A name reaches the abstract ResolveCore once per context. An expression is parsed and
 * built by DataSourceLevelProjectCreator.Process once per context, criteria and measure source.
 * That process calls back into Resolve for every field the expression references. ClearCache
 * empties both caches.
 */
using DevExpress.Data.Filtering;
using DevExpress.DashboardCommon.Native;
using System;
using System.Collections.Generic;

namespace DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor
{
    public abstract class SingleFlowByNameSource
    {
        readonly AggregateFlowCache aggregateFlowCache;
        readonly Dictionary<Tuple<FilterContextType, string>, SingleFlowOperation> opCache = new Dictionary<Tuple<FilterContextType, string>, SingleFlowOperation>();
        /// <summary>
        /// Keyed on the parsed criteria rather than the text, so expressions that parse to equal
        /// criteria share one entry. The measure source in the key may be null.
        /// </summary>
        readonly Dictionary<Tuple<FilterContextType, CriteriaOperator, SummaryMeasureFlowSource>, ContextualSingleFlowOperation> criteriaCache = new Dictionary<Tuple<FilterContextType, CriteriaOperator, SummaryMeasureFlowSource>, ContextualSingleFlowOperation>();
        
        protected AggregateFlowCache AggregateFlowCache { get { return aggregateFlowCache; } }
        protected SingleFlowByNameSource(AggregateFlowCache aggregateFlowCache)
        {
            this.aggregateFlowCache = aggregateFlowCache;
        }
        /// <summary>
        /// Null results from ResolveCore are cached too and returned on later calls.
        /// </summary>
        public SingleFlowOperation Resolve(string name, FilterContextType filterContextType)
        {
            Tuple<FilterContextType, string> nKey = new Tuple<FilterContextType, string>(filterContextType, name);
            SingleFlowOperation op;
            if (!opCache.TryGetValue(nKey, out op))
            {
                op = ResolveCore(name, filterContextType);
                opCache[nKey] = op;
            }
            return op;
        }
        protected abstract SingleFlowOperation ResolveCore(string name, FilterContextType filterContextType);
        /// <summary>
        /// Clears only this object's two caches; the aggregate flow cache is left as is.
        /// </summary>
        public virtual void ClearCache()
        {
            opCache.Clear();
            criteriaCache.Clear();
        }
        public abstract SingleFlowOperation GetAnyFlow(FilterContextType filterContextType);

        /// <summary>
        /// The expression is parsed on every call, even when the result then comes from the cache.
        /// </summary>
        public ContextualSingleFlowOperation GetDataSourceLevelCriteria(string expression, FilterContextType filterContextType, SummaryMeasureFlowSource resolveMeasure = null)
        {
            CriteriaOperator criteria = CriteriaOperator.Parse(expression);
            ContextualSingleFlowOperation op;
            Tuple<FilterContextType, CriteriaOperator, SummaryMeasureFlowSource> nKey = new Tuple<FilterContextType, CriteriaOperator, SummaryMeasureFlowSource>(filterContextType, criteria, resolveMeasure);
            if (!criteriaCache.TryGetValue(nKey, out op))
            {
                op = DataSourceLevelProjectCreator.Process(criteria, this, filterContextType, aggregateFlowCache, resolveMeasure);
                criteriaCache[nKey] = op;
            }
            return op;
        }

    }
}
