/*
 * Wraps a DashboardQueryableQueryExecutor built over the given IQueryable and forwards every
 * IPivotQueryExecutor member to it. Both GetQueryResult overloads and ValidateCriteria first pass
 * the query or criteria through EFFunctionOperatorExCriteriaPatcher, so the inner executor only
 * sees patched operators. Connected, CriteriaSyntax and GetColumns pass through unchanged.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
#pragma warning disable 0436
using DevExpress.Data.Filtering;
using DevExpress.PivotGrid.ServerMode;

namespace DevExpress.DashboardCommon.Native {
	class DashboardQueryableQueryPatcher : IPivotQueryExecutor {
		readonly IPivotQueryExecutor internalExecutor;
		public DashboardQueryableQueryPatcher(IQueryable queryable) {
			internalExecutor = new DashboardQueryableQueryExecutor(queryable);
		}
		public bool Connected {
			get { return internalExecutor.Connected; }
		}
		public CriteriaSyntax CriteriaSyntax {
			get { return internalExecutor.CriteriaSyntax; }
		}
		public IEnumerable<ServerModeColumnModel> GetColumns() {
			return internalExecutor.GetColumns();
		}
		public List<object> GetQueryResult(NestedSummaryServerModeQueryCriteria query) {
			return internalExecutor.GetQueryResult(EFFunctionOperatorExCriteriaPatcher.CreatePatchedQuery(query));
		}
		public IPivotQueryResult GetQueryResult(ServerModeQueryCriteria query, CancellationToken cancellationToken) {
			return internalExecutor.GetQueryResult(EFFunctionOperatorExCriteriaPatcher.CreatePatchedQuery(query), cancellationToken);
		}
		/// <summary>
		/// Criteria are patched here too, so validation checks the same form that the query methods
		/// send.
		/// </summary>
		public Type ValidateCriteria(CriteriaOperator criteria, bool? exactType) {
			return internalExecutor.ValidateCriteria(EFFunctionOperatorExCriteriaPatcher.Patcher.Process(criteria), exactType);
		}
	}
}
