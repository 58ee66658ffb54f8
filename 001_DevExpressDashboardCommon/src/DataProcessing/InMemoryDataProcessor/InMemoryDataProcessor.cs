/*
 * Turns criteria expressions into flow operations for the in-memory processor. Process first
 * rewrites the custom functions aggrdatasource and aggrcontextual into property references, each
 * naming a flow stored in an AggregateFlowCache. A visitor then renames every remaining property
 * to v0, v1 and so on, and builds a Project over the resolved flows. Each aggregate becomes a Join
 * of row keys, group keys and a grouped summary flow, with its first output extracted. All
 * aggrcontextual calls in one Process share an AggrcStateContainer, whose joined group is attached
 * to the result.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Data.Filtering;
using DevExpress.DashboardCommon.Native;
using DevExpress.PivotGrid.CriteriaVisitors;
using DevExpress.DashboardCommon;
using DevExpress.Utils;

namespace DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor
{
    /// <summary>
    /// Pairs a flow with the optional group it was computed against. Equality compares Flow with ==
    /// and the inner Group of each container, not the containers themselves.
    /// </summary>
    public class ContextualSingleFlowOperation
    {
        public SingleFlowOperation Flow { get; private set; }
        public GroupContainer Group { get; set; }
        public override int GetHashCode()
        {
            // Hashes the inner Group rather than the container, to match Equals.
            return HashcodeHelper.GetCompositeHashCode<CustomOperation>(Flow, Group != null ? Group.Group : null);
        }
        public override bool Equals(object obj)
        {
            ContextualSingleFlowOperation another = (ContextualSingleFlowOperation)obj;
            return Flow == another.Flow && GetGroup(Group) == GetGroup(another.Group);
        }
        /// <summary>
        /// Maps a null container to a null group, so it equals a container whose Group is null.
        /// </summary>
        static Group GetGroup(GroupContainer grContainer)
        {
            if (grContainer == null)
                return null;
            return grContainer.Group;
        }
        public ContextualSingleFlowOperation(SingleFlowOperation flow)
        {
            Guard.ArgumentNotNull(flow, "flow");
            Flow = flow;
        }
    }
    class DataSourceLevelProjectCreator : CriteriaPatcherBase
    {
        /// <summary>
        /// Joins row-side flows with group-side buffers over the data buffers and returns the
        /// join's first output. An empty side is filled with a Project named "1" that scans the
        /// first data buffer, so both sides always have a key. In that case dataFlow needs at least
        /// one element.
        /// </summary>
        public static SingleFlowOperation CreateJoin(SingleFlowOperation[] joinCriteria1, SingleBlockOperation[] joinCriteria2, SingleBlockOperation[] dataFlow)
        {
            string projectName = "1";
            if (joinCriteria1.Length == 0)
            {
                Project project = new Project(projectName, new SingleFlowOperation[] { new ScanBuffer(dataFlow[0]) });
                joinCriteria1 = new Project[] { project };
            }
            if (joinCriteria2.Length == 0)
            {
                Project project = new Project(projectName, new SingleFlowOperation[] { new ScanBuffer(dataFlow[0]) });
                joinCriteria2 = new Buffer[] { new Buffer(project) };
            }
            Join join = new Join(joinCriteria1, joinCriteria2, dataFlow);
            return new Extract(join, 0);
        }

        /// <summary>
        /// The aggregate functions are rewritten before Calculate runs, so Calculate sees them as
        /// plain property names and can look them up in the cache. The result's Group stays null
        /// unless some aggrcontextual call filled the shared state container.
        /// </summary>
        public static ContextualSingleFlowOperation Process(CriteriaOperator criteria, SingleFlowByNameSource resolveDataSourceField, FilterContextType filterContextType, AggregateFlowCache aggregateFlowCache, SummaryMeasureFlowSource resolveSummaryMeasure = null)
        {
            AggrcStateContainer aggrcStateContainer = new AggrcStateContainer();
            CustomFunctionCorrector preprocessAggr = new CustomFunctionCorrector(filterContextType, new Dictionary<string, Func<FunctionOperator, FilterContextType, string>> 
            {
                {"aggrdatasource", (FunctionOperator theOp, FilterContextType cType)=> CorrectAggr(resolveDataSourceField, filterContextType, aggregateFlowCache, theOp, cType)
}, {"aggrcontextual", (FunctionOperator theOp, FilterContextType cType)=> CorrectAggrContextual(criteria, resolveDataSourceField, filterContextType, aggregateFlowCache, resolveSummaryMeasure, aggrcStateContainer, theOp, cType) }
            }
            );
            criteria = preprocessAggr.Process(criteria);
            ContextualSingleFlowOperation result = new DataSourceLevelProjectCreator().Calculate(criteria, resolveDataSourceField, aggregateFlowCache, filterContextType);
            result.Group = aggrcStateContainer.AggrcJoinedGroup;
            return result;
        }
        /// <summary>
        /// Handles aggrcontextual. It groups rows by the function's grouping criteria and evaluates
        /// its second operand as an aggregate over that grouping. It then joins that aggregate back
        /// through keys read from the shared union group. The returned string is the name under
        /// which the cache stores the join; the corrector puts that name in place of the call.
        /// </summary>
        static string CorrectAggrContextual(CriteriaOperator criteria, SingleFlowByNameSource resolveDataSourceField, FilterContextType filterContextType, AggregateFlowCache aggregateFlowCache, SummaryMeasureFlowSource resolveSummaryMeasure, AggrcStateContainer aggrcStateContainer, FunctionOperator theOp, FilterContextType cType)
        {
            List<SingleFlowOperation> flows = new List<SingleFlowOperation>();
            List<DimensionModel> pivotByDimensions = new List<DimensionModel>();
            List<CriteriaOperator> criterias = DashboardSetAggregateFilterLevelFunction.DeterminateGroupingCriterias(theOp, ref cType);
            // Clamps the requested context: any value greater than the caller's filterContextType
            // is replaced by it.
            if (cType > filterContextType)
            {
                cType = filterContextType;
            }
            int i;
            CriteriaOperator d;
            // Each grouping criterion becomes a temporary unbound dimension and also a flow,
            // resolved recursively through Process in the clamped context.
            for (i = 0; i < criterias.Count; i++)
            {
                d = criterias[i];
                pivotByDimensions.Add(new DimensionModel("", "temp") { UnboundExpression = d.ToString() });
                flows.Add(Process(d, resolveDataSourceField, cType, aggregateFlowCache).Flow);
            }
            Group flow = new Group(flows.ToArray());
            // The multi-scan buffer lets each grouped key be read back by index, one Extract per
            // criterion in the same order.
            MultiScanBuffer innerAggrMappingMultiScanBuffer = new MultiScanBuffer(flow);
            SingleFlowOperation[] storeAggrFirstScan = flows.Select((flowItem, index) => new Extract(innerAggrMappingMultiScanBuffer, index)).ToArray();
            string expr = CriteriaOperator.ToString(theOp.Operands[1]);
            // A one-measure summary source over this grouping evaluates the second operand as an
            // aggregate function.
            SummaryMeasureFlowSource resolveMeasure = new SummaryMeasureFlowSource(new MeasureModel[] { new MeasureModel(null, "temp") { UnboundExpression = expr, UnboundMode = ExpressionMode.AggregateFunction } }, new GroupContainer(flow, pivotByDimensions), resolveDataSourceField, aggregateFlowCache);
            ContextualSingleFlowOperation SecondFilterAggr = SummaryLevelProjectCreator.Process(expr, resolveDataSourceField, resolveMeasure, cType);
            // Only the first aggrcontextual call in a Process run collects the groupings of all
            // calls. Later calls reuse what it stored.
            if (aggrcStateContainer.AggrcJoinedGroup == null)
            {
                FillAggrcStateContainer(criteria, resolveDataSourceField, filterContextType, resolveSummaryMeasure, aggregateFlowCache, aggrcStateContainer);
            }
            // Finds each criterion in the union buffer by its position in AllAggrcCriterias.
            // IndexOf uses equality, so duplicate criteria resolve to the first match.
            SingleFlowOperation[] storeAggrSecondScan = criterias.Select((criteriaItem) => new Extract(aggrcStateContainer.UnionGroupMultiScanBuffer, aggrcStateContainer.AllAggrcCriterias.IndexOf(criteriaItem))).ToArray();
            SingleBlockOperation[] joinCriteria1 = storeAggrFirstScan.Select((o) => new Buffer(o)).ToArray();
            SingleBlockOperation[] joinCriteria2 = new Buffer[] { new Buffer(SecondFilterAggr.Flow) };
            // With no grouping criteria but a summary that has dimensions, both sides are keyed by
            // a Project named "1". One side reads the union buffer's first extract, and the other
            // reads the aggregate flow.
            if (criterias.Count == 0 && resolveSummaryMeasure.GetGroup().Group.Dimensions.Length > 0)
            {
                const string pName = "1";
                storeAggrSecondScan = new SingleFlowOperation[] {
                    new Project(pName,new SingleFlowOperation[]{new Extract(aggrcStateContainer.UnionGroupMultiScanBuffer,0)})
                };
                Project project = new Project(pName, new SingleFlowOperation[] { SecondFilterAggr.Flow });
                joinCriteria1 = new Buffer[] { new Buffer(project) };
            }
            // Rows come from the union-buffer keys, groups from the inner grouping's keys, and
            // data from the aggregate flow.
            SingleFlowOperation joinFlow = CreateJoin(storeAggrSecondScan, joinCriteria1, joinCriteria2);
            return aggregateFlowCache.Add(new ContextualSingleFlowOperation(joinFlow) { Group = aggrcStateContainer.AggrcJoinedGroup });
        }
        /// <summary>
        /// Handles aggrdatasource, without the shared state. Rows are keyed by the grouping
        /// criteria in the caller's context, while the grouping itself uses the clamped context.
        /// The aggregate is then joined back to each row by those keys.
        /// </summary>
        static string CorrectAggr(SingleFlowByNameSource resolveDataSourceField, FilterContextType filterContextType, AggregateFlowCache aggregateFlowCache, FunctionOperator theOp, FilterContextType cType)
        {
            List<SingleFlowOperation> cFlows = new List<SingleFlowOperation>();
            List<SingleFlowOperation> flows = new List<SingleFlowOperation>();
            List<DimensionModel> pivotByDimensions = new List<DimensionModel>();
            List<CriteriaOperator> criterias = DashboardSetAggregateFilterLevelFunction.DeterminateGroupingCriterias(theOp, ref cType);
            if (cType > filterContextType)
            {
                cType = filterContextType;
            }
            int i;
            CriteriaOperator d;
            for (i = 0; i < criterias.Count; i++)
            {
                d = criterias[i];
                pivotByDimensions.Add(new DimensionModel("", "temp") { UnboundExpression = d.ToString() });
                // Each criterion is resolved twice: once in the caller's context for the row side
                // and once in the clamped context for the group side.
                cFlows.Add(Process(d, resolveDataSourceField, filterContextType, aggregateFlowCache).Flow);
                flows.Add(Process(d, resolveDataSourceField, cType, aggregateFlowCache).Flow);
            }
            Group flow = new Group(flows.ToArray());
            MultiScanBuffer innerAggrMappingMultiScanBuffer = new MultiScanBuffer(flow);
            Buffer[] joinCriteria1 = flows.Select((SingleFlowOperation flowItem, int index) => new Buffer(new Extract(innerAggrMappingMultiScanBuffer, index))).ToArray();
            string expr = CriteriaOperator.ToString(theOp.Operands[1]);
            SummaryMeasureFlowSource resolveMeasure = new SummaryMeasureFlowSource(new MeasureModel[] { new MeasureModel(null, "temp") { UnboundExpression = expr, UnboundMode = ExpressionMode.AggregateFunction } }, new GroupContainer(flow, pivotByDimensions), resolveDataSourceField, aggregateFlowCache);
            ContextualSingleFlowOperation SecondFilterAggr = SummaryLevelProjectCreator.Process(expr, resolveDataSourceField, resolveMeasure, cType);
            SingleFlowOperation joinCriteria2 = SecondFilterAggr.Flow;
            SingleFlowOperation[] rowJoinCriteria = cFlows.ToArray();
            SingleBlockOperation[] groupJoinCriteria = joinCriteria1;
            SingleBlockOperation[] dataFlow = new Buffer[] { new Buffer(joinCriteria2) };
            // With no grouping criteria, the rows side becomes a Project named "1" over the data
            // source. The group side becomes the same Project over the aggregate, giving the join
            // a shared key.
            if (rowJoinCriteria.Length == 0)
            {
                const string pName = "1";
                rowJoinCriteria = new SingleFlowOperation[]
                {
                    DataItemModelToFlowHelper.CreateProject(pName,resolveDataSourceField,cType)
                };
                Project pr = new Project(pName, new SingleFlowOperation[] { joinCriteria2 });
                groupJoinCriteria = new Buffer[] { new Buffer(pr) };
            }
            Join join = new Join(rowJoinCriteria, groupJoinCriteria, dataFlow);
            return aggregateFlowCache.Add(new ContextualSingleFlowOperation(new Extract(join, 0)));
        }
        /// <summary>
        /// Builds the shared union group. It holds flows for every aggrcontextual grouping
        /// criterion in the whole criteria, followed by the flows of the summary's own group. The
        /// summary's extracts are offset by the number of those criteria. For example, with 2
        /// criteria and 3 summary flows, the summary flows sit at indexes 2, 3 and 4. That
        /// regrouping, paired with the summary's dimensions, is the group that the joins and the
        /// final result carry.
        /// </summary>
        static void FillAggrcStateContainer(CriteriaOperator criteria, SingleFlowByNameSource resolveDataSourceField, FilterContextType filterContextType, SummaryMeasureFlowSource resolveSummaryMeasure, AggregateFlowCache corrections, AggrcStateContainer aggrcStateContainer)
        {
            aggrcStateContainer.AllAggrcCriterias = CriteriaAggrcGroupCollector.Get(criteria);
            List<SingleFlowOperation> allAggrcFlows = new List<SingleFlowOperation>();
            Group innerAggrGroup = resolveSummaryMeasure.GetGroup().Group;
            SingleFlowOperation[] innerAggrFlows = innerAggrGroup.Operands.Cast<SingleFlowOperation>().ToArray();
            for (int i = 0; i < aggrcStateContainer.AllAggrcCriterias.Count; i++)
            {
                allAggrcFlows.Add(Process(aggrcStateContainer.AllAggrcCriterias[i], resolveDataSourceField, filterContextType, corrections).Flow);
            }
            Group unionGroup = new Group(allAggrcFlows.Concat(innerAggrFlows).ToArray());
            aggrcStateContainer.UnionGroupMultiScanBuffer = new MultiScanBuffer(unionGroup);
            Group aggrcSecondScanGroup = new Group(innerAggrGroup.Operands.Cast<SingleFlowOperation>().Select((d, i) => new Extract(aggrcStateContainer.UnionGroupMultiScanBuffer, i + aggrcStateContainer.AllAggrcCriterias.Count)).ToArray()
);
            aggrcStateContainer.AggrcJoinedGroup = new GroupContainer(aggrcSecondScanGroup, resolveSummaryMeasure.GetGroup().Dimensions);
        }
        /// <summary>
        /// Maps each original property name to its alias. The list keeps first-seen order, so index
        /// n holds the name aliased vn.
        /// </summary>
        Dictionary<string, string> dataMembers = new Dictionary<string, string>();
        List<string> dataMembersList = new List<string>();
        DataSourceLevelProjectCreator()
        {
        }
        /// <summary>
        /// After renaming, a bare property resolves directly. It becomes a cached aggregate flow if
        /// a rewrite registered that name, and the data source field otherwise. Any other
        /// expression becomes a Project whose operand flows follow v0, v1 and so on in order.
        /// </summary>
        ContextualSingleFlowOperation Calculate(CriteriaOperator op, SingleFlowByNameSource resolveDataSourceField, AggregateFlowCache correctedAggrs, FilterContextType filterContextType)
        {
            op = Process(op);
            OperandProperty opProperty = op as OperandProperty;
            if (!ReferenceEquals(null, opProperty))
            {
                ContextualSingleFlowOperation result;
                // A bare property means exactly one name was collected, at index 0.
                var name = this.dataMembersList[0];
                if (!correctedAggrs.TryGetValue(name, out result))
                {
                    result = new ContextualSingleFlowOperation(resolveDataSourceField.Resolve(name, filterContextType));
                }
                return result;
            }
            return new ContextualSingleFlowOperation(DataItemModelToFlowHelper.CreateProject(CriteriaOperator.ToString(op), resolveDataSourceField, filterContextType, dataMembersList.Select(v => correctedAggrs.ContainsKey(v) ? correctedAggrs[v].Flow : resolveDataSourceField.Resolve(v, filterContextType)).ToArray())
);
        }
        /// <summary>
        /// A repeated name reuses its alias. For example, [A] + [B] * [A] becomes v0 + v1 * v0,
        /// with the list A, B.
        /// </summary>
        public override CriteriaOperator Visit(OperandProperty theOperand)
        {
            string str = null;
            if (!this.dataMembers.TryGetValue(theOperand.PropertyName, out str))
            {
                str = ("v" + this.dataMembers.Count.ToString());
                this.dataMembers[theOperand.PropertyName] = str;
                this.dataMembersList.Add(theOperand.PropertyName);
            }
            return new OperandProperty(str);
        }
    }
    /// <summary>
    /// Replaces each custom function found in the dictionary with a property named by that
    /// function's handler. Matched calls are not visited further, because the handlers process
    /// their operands themselves. All other operators go to the base visitor.
    /// </summary>
    public class CustomFunctionCorrector : CriteriaPatcherBase
    {
        readonly Dictionary<string, Func<FunctionOperator, FilterContextType, string>> corrected;
        FilterContextType filterContextType;
        public CustomFunctionCorrector(FilterContextType filterContextType, Dictionary<string, Func<FunctionOperator, FilterContextType, string>> corrected)
        {
            this.corrected = corrected;
            this.filterContextType = FilterContextType.MasterFilter;
        }
        public override CriteriaOperator Visit(FunctionOperator theOperator)
        {
            // A function that is not custom yields a null name and is passed on.
            string functionName = BaseCriteriaVisitor.GetCustomFunctionName(theOperator);
            Func<FunctionOperator, FilterContextType, string> correctedExpression;
            if (functionName == null || !corrected.TryGetValue(functionName, out correctedExpression))
            {
                return base.Visit(theOperator);
            }
            return new OperandProperty(correctedExpression(theOperator, filterContextType));
        }
    }
    /// <summary>
    /// State shared by the aggrcontextual rewrites within one Process call. FillAggrcStateContainer
    /// sets all three properties together.
    /// </summary>
    class AggrcStateContainer
    {
        public List<CriteriaOperator> AllAggrcCriterias { get; set; }
        public GroupContainer AggrcJoinedGroup { get; set; }
        public MultiScanBuffer UnionGroupMultiScanBuffer { get; set; }
    }
    /// <summary>
    /// Collects the grouping criteria of each aggrcontextual call in visit order, keeping
    /// duplicates. A matched call is returned without visiting its operands.
    /// </summary>
    class CriteriaAggrcGroupCollector : CriteriaPatcherBase
    {
        public static List<CriteriaOperator> Get(CriteriaOperator criteria)
        {
            CriteriaAggrcGroupCollector res = new CriteriaAggrcGroupCollector();
            res.Process(criteria);
            return res.criterias;
        }
        List<CriteriaOperator> criterias = new List<CriteriaOperator>();
        public List<CriteriaOperator> Criterias
        {
            get
            {
                return criterias;
            }
        }
        public override CriteriaOperator Visit(FunctionOperator theOperator)
        {
            // The context returned through ref is discarded; only the criteria are kept.
            FilterContextType cType = FilterContextType.MasterFilter;
            if (BaseCriteriaVisitor.IsCustomFunction(theOperator, "aggrcontextual"))
            {
                criterias.AddRange(DashboardSetAggregateFilterLevelFunction.DeterminateGroupingCriterias(theOperator, ref cType));
                return theOperator;
            }
            return base.Visit(theOperator);
        }
    }
}
