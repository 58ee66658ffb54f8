/*
 * Lets pivot server-mode queries run against an IQueryable. The patcher rewrites criteria by
 * replacing each setfilterlevel custom function with its second operand, and it can rebuild a
 * whole query with its filter, groups and summaries patched. The executor sends the filter to the
 * query provider as a Queryable.Where call. It then groups the returned rows in memory using
 * compiled group expressions and computes each summary per group. Nested summary queries run the
 * grouped query first, then aggregate each summary column once more across the groups.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading;
using DevExpress.Data.Filtering;
using DevExpress.Data.Linq;
using DevExpress.PivotGrid.CriteriaVisitors;
using DevExpress.PivotGrid.ServerMode;

// The criteria patcher and queryable executor that DashboardQueryableQueryPatcher wraps.
namespace DevExpress.DashboardCommon.Native {
	/// <summary>
	/// Unwraps setfilterlevel(x, level) into x, which that marker stands for, because a query provider cannot
	/// translate the dashboard's custom function.
	/// </summary>
	public class EFFunctionOperatorExCriteriaPatcher : CriteriaPatcherBase {
		/// <summary>
		/// The single shared instance that the static CreatePatchedQuery helpers use.
		/// </summary>
		public static EFFunctionOperatorExCriteriaPatcher Patcher { get; } = new EFFunctionOperatorExCriteriaPatcher();
		public static NestedSummaryServerModeQueryCriteria CreatePatchedQuery(NestedSummaryServerModeQueryCriteria query) {
			// Only the inner query is patched; SummaryType is carried over as is.
			return new NestedSummaryServerModeQueryCriteria(CreatePatchedQuery(query.Query), query.SummaryType);
		}
		public static ServerModeQueryCriteria CreatePatchedQuery(ServerModeQueryCriteria query) {
			return new ServerModeQueryCriteria(Patcher.Process(query.Filter), query.Groups.Select(Patcher.Process), query.Summaries.Select(Patcher.Process));
		}
		public override CriteriaOperator Visit(FunctionOperator theOperator) {
			// The operand is processed again, so any setfilterlevel nested inside it is unwrapped
			// too; all other functions go to the base visitor.
			return BaseCriteriaVisitor.IsCustomFunction(theOperator, DashboardSetFilterLevelFunction.FunctionName) ? Process(theOperator.Operands[1]) : base.Visit(theOperator);
		}
	}
	/// <summary>Runs queries over an IQueryable: the filter goes to its provider, grouping and summaries run over the rows it returns.</summary>
	public class DashboardQueryableQueryExecutor : IPivotQueryExecutor {
		static readonly CriteriaToExpressionConverter converter = new CriteriaToExpressionConverter();
		readonly IQueryable queryable;
		public DashboardQueryableQueryExecutor(IQueryable queryable) { this.queryable = queryable; }
		/// <summary>
		/// True whenever a queryable was supplied; nothing is checked beyond that.
		/// </summary>
		public bool Connected { get { return queryable != null; } }
		public CriteriaSyntax CriteriaSyntax { get { return CriteriaSyntax.Linq; } }
		public IEnumerable<ServerModeColumnModel> GetColumns() {
			// One column for each public property of the element type.
			return queryable.ElementType.GetProperties().Select(p => new ServerModeColumnModel(p.Name, p.PropertyType));
		}
		public List<object> GetQueryResult(NestedSummaryServerModeQueryCriteria query) {
			List<object[]> rows = GetQueryResult(query.Query, CancellationToken.None).Rows;
			int groupCount = query.Query.Groups.Length;
			// Each result row holds the group values first and then the summaries, so summary i
			// sits at index groupCount + i. For example, with 2 groups and 3 summaries, summary 1
			// is at index 3, and SummaryType aggregates that column over all groups.
			return query.Query.Summaries.Select((s, i) => Summarize(query.SummaryType, rows.Select(row => row[groupCount + i]))).ToList();
		}
		public IPivotQueryResult GetQueryResult(ServerModeQueryCriteria query, CancellationToken cancellationToken) {
			IQueryable rows = queryable;
			if(!ReferenceEquals(query.Filter, null))
				rows = rows.Provider.CreateQuery(Expression.Call(typeof(Queryable), nameof(Queryable.Where), new[] { rows.ElementType }, rows.Expression, Expression.Quote(Lambda(query.Filter))));
			// Compiled once per query and reused for every row.
			Func<object, object>[] groups = query.Groups.Select(Compile).ToArray();
			// Each summary must be a FunctionOperator, or Cast throws. Its custom function name
			// selects the aggregate, and Operands[1] is the value it aggregates.
			var summaries = query.Summaries.Cast<FunctionOperator>().Select(f => new { Type = BaseCriteriaVisitor.GetCustomFunctionName(f), Value = Compile(f.Operands[1]) }).ToArray();
			return new PivotQueryResult(rows.Cast<object>().AsEnumerable()
				.GroupBy(row => string.Join("\u0001", groups.Select(g => g(row))))
				.Select(group => {
					// Cancellation is checked once for each group, not for each row.
					cancellationToken.ThrowIfCancellationRequested();
					// Group values are read from the group's first row, since every row in a group
					// has the same key.
					return groups.Select(g => g(group.First())).Concat(summaries.Select(s => Summarize(s.Type, group.Select(s.Value)))).ToArray();
				}).ToList());
		}
		public Type ValidateCriteria(CriteriaOperator criteria, bool? exactType) {
			return Lambda(criteria).Body.Type;
		}
		LambdaExpression Lambda(CriteriaOperator criteria) {
			// The parameter has the real element type, so the provider sees typed member access.
			ParameterExpression row = Expression.Parameter(queryable.ElementType, "row");
			return Expression.Lambda(converter.Convert(row, criteria), row);
		}
		Func<object, object> Compile(CriteriaOperator criteria) {
			ParameterExpression row = Expression.Parameter(typeof(object), "row");
			// The object parameter is cast to the element type, so these delegates accept the
			// boxed rows produced by Cast<object>.
			Expression value = converter.Convert(Expression.Convert(row, queryable.ElementType), criteria);
			return Expression.Lambda<Func<object, object>>(Expression.Convert(value, typeof(object)), row).Compile();
		}
		static object Summarize(string summaryType, IEnumerable<object> values) {
			// Nulls are dropped first, so count counts only non-null values.
			List<object> items = values.Where(v => v != null).ToList();
			// Names are matched case-insensitively, so "Sum" and "sum" do the same thing.
			switch(summaryType.ToLowerInvariant()) {
				case "count": return items.Count;
				// Uses the default comparer over objects; an empty list gives null.
				case "min": return items.Min();
				case "max": return items.Max();
				// Values are converted to decimal; an empty list sums to 0.
				case "sum": return items.Sum(Convert.ToDecimal);
				// An empty list gives null; for example, the values 1 and 2 average to 1.5m.
				case "avg": return items.Count == 0 ? null : (object)items.Average(Convert.ToDecimal);
				default: throw new NotSupportedException(summaryType);
			}
		}
	}
}
