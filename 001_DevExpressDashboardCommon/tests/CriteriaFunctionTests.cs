/*
 * Checks the criteria marker functions and the code that reads them. These are the corrector that
 * rewrites listed calls, the usefilter parser that picks a filter context, and the queryable
 * patcher that strips filter-level markers before LINQ runs. The discrete scale emulator that
 * steps and appends axis values is checked as well.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.DataProcessing.InMemoryDataProcessor;
using DevExpress.DashboardCommon.Native;
using DevExpress.Data.Filtering;
using DevExpress.PivotGrid.ServerMode;
using DevExpress.PivotGrid.ServerMode.Queryable;
using Xunit;

namespace DevExpress.DashboardCommon.Tests {
	public class Sale {
		public string Region { get; set; }
		public decimal Amount { get; set; }
	}

	public class CriteriaFunctionTests {
		[Fact]
		public void CorrectorReplacesListedFunctionsOnly() {
			// The delegate turns the call's Operands[1], which is [A] here, into a property name
			// tagged with the context it receives. The expected text shows that context as
			// MasterFilter, although the corrector was made with DataSource.
			var corrector = new CustomFunctionCorrector(FilterContextType.DataSource, new Dictionary<string, Func<FunctionOperator, FilterContextType, string>> {
				{ "aggrdatasource", (call, context) => ((OperandProperty)call.Operands[1]).PropertyName + "@" + context }
			});
			// The outer aggrdatasource is replaced whole, so its nested call vanishes with it. [C]
			// is left untouched, and the last call becomes [D@MasterFilter].
			CriteriaOperator result = corrector.Process(CriteriaOperator.Parse("Iif(aggrdatasource([A], aggrdatasource([B])) > 1, [C], aggrdatasource([D]))"));
			Assert.Equal("Iif([A@MasterFilter] > 1, [C], [D@MasterFilter])", result.ToString());
		}

		[Fact]
		public void MarkerFunctionsEvaluateToNullAndTakeTheFirstOperandType() {
			// Every marker evaluates to null, takes its result type from the first operand, and
			// accepts any operand count and type, here seven operands and a Guid. Only
			// setfilterlevel formats to text, namely its first operand, while the others format to
			// an empty string.
			var markers = new (object Function, string Name, string Format)[] {
				(new DashboardAggrDataSourceFunction(), "aggrdatasource", ""),
				(new DashboardSetFilterFunction(), "setfilter", ""),
				(new DashboardSetFilterLevelFunction(), "setfilterlevel", "[A]"),
				(new DashboardSetAggregateFilterLevelFunction(), "usefilter", ""),
				(new PivotQueryExecutorFilterContextTypeMarkFunction(), "pivotqueryexecutorfiltercontexttypemark", "")
			};
			foreach(var marker in markers) {
				var function = (ICustomFunctionOperator)marker.Function;
				Assert.Equal(marker.Name, function.Name);
				Assert.Null(function.Evaluate(1, "x"));
				Assert.Equal(typeof(int), function.ResultType(typeof(int), typeof(string)));
				Assert.Equal(marker.Format, ((ICustomFunctionOperatorFormattable)marker.Function).Format(typeof(object), "[A]", "'x'"));
				var browsable = (ICustomFunctionOperatorBrowsable)marker.Function;
				Assert.True(browsable.IsValidOperandCount(7) && browsable.IsValidOperandType(0, 7, typeof(Guid)));
			}
			Assert.Equal("total", ((ICustomFunctionOperator)new DashboardAggrDataSourceFunction("total")).Name);
			Assert.Null(((IQueryableConvertible)new DashboardAggrDataSourceFunction()).Convert(new CriteriaOperatorCollection(), null, null));
			Expression operand = Expression.Constant(1);
			// setfilterlevel converts to its first operand expression unchanged and drops the
			// level.
			Assert.Same(operand, ((ICustomFunctionOperatorConvertibleToExpression)new DashboardSetFilterLevelFunction()).Convert(null, operand, Expression.Constant(2)));
		}

		/// <summary>
		/// A trailing usefilter is always removed from the groups. A known level name in either
		/// letter case sets the context: none and empty give DataSource, and all gives
		/// MasterFilter. An unknown name or a non-constant operand leaves the context at its
		/// starting Expand. A usefilter that is not last stays as an ordinary group.
		/// </summary>
		[Theory]
		[InlineData("[B], usefilter('none')", "[B]", FilterContextType.DataSource)]
		[InlineData("usefilter('EMPTY')", "", FilterContextType.DataSource)]
		[InlineData("[B], [C], usefilter('all')", "[B]|[C]", FilterContextType.MasterFilter)]
		[InlineData("usefilter('drilldown')", "", FilterContextType.DrillDown)]
		[InlineData("usefilter('ItemFilter')", "", FilterContextType.ItemFilter)]
		[InlineData("usefilter('topn')", "", FilterContextType.TopN)]
		[InlineData("usefilter('other')", "", FilterContextType.Expand)]
		[InlineData("usefilter([B])", "", FilterContextType.Expand)]
		[InlineData("usefilter('none'), [B]", "usefilter('none')|[B]", FilterContextType.Expand)]
		public void UseFilterSetsTheContextAndTheRestGroups(string operands, string groups, FilterContextType expected) {
			// Operand 0, Sum([A]), is the aggregate itself and never counts as a group.
			var call = (FunctionOperator)CriteriaOperator.Parse("aggrdatasource(Sum([A]), " + operands + ")");
			FilterContextType context = FilterContextType.Expand;
			List<CriteriaOperator> result = DashboardSetAggregateFilterLevelFunction.DeterminateGroupingCriterias(call, ref context);
			Assert.Equal((groups, expected), (string.Join("|", result), context));
		}

		[Fact]
		public void QueryPatcherUnwrapsFilterLevelsBeforeTheQueryableRuns() {
			IQueryable sales = new[] {
				new Sale { Region = "North", Amount = 10 }, new Sale { Region = "South", Amount = 20 },
				new Sale { Region = "North", Amount = 30 }, new Sale { Region = "East", Amount = 40 }
			}.AsQueryable();
			var patcher = new DashboardQueryableQueryPatcher(sales);
			// Unwrapping the filter keeps Amount > 15, so 10 drops out. Grouping by Region in
			// order of first appearance then gives South 20, North 30 and East 40, each with a
			// count of 1.
			var query = new ServerModeQueryCriteria(CriteriaOperator.Parse("setfilterlevel([Amount] > 15, 'itemfilter')"),
				new[] { CriteriaOperator.Parse("[Region]") }, new[] { CriteriaOperator.Parse("Sum(setfilterlevel([Amount], 'all'))"), CriteriaOperator.Parse("Count([Amount])") });
			List<object[]> rows = patcher.GetQueryResult(query, CancellationToken.None).Rows;
			Assert.Equal(new[] { "South|20|1", "North|30|1", "East|40|1" }, rows.Select(row => string.Join("|", row)));
			// The nested Max runs over the grouped rows: the largest of 20, 30 and 40 is 40, and
			// the largest of the counts is 1.
			Assert.Equal(new object[] { 40m, 1 }, patcher.GetQueryResult(new NestedSummaryServerModeQueryCriteria(query, "Max")));
			CriteriaOperator marked = CriteriaOperator.Parse("setfilterlevel([Amount] * 2, 'all')");
			Assert.Equal(typeof(decimal), patcher.ValidateCriteria(marked, null));
			// The plain executor does not unwrap markers, so the same criteria is rejected there.
			Assert.Throws<NotSupportedException>(() => new DashboardQueryableQueryExecutor(sales).ValidateCriteria(marked, null));
			Assert.Equal(new[] { "Region:String", "Amount:Decimal" }, patcher.GetColumns().Select(c => c.Name + ":" + c.DataType.Name));
			Assert.True(patcher.Connected);
			Assert.Equal(CriteriaSyntax.Linq, patcher.CriteriaSyntax);
		}

		[Fact]
		public void DiscreteScaleStepsDatesByIntervalAndNumbersByOne() {
			var dimension = new Dimension("Date") { DateTimeGroupInterval = DateTimeGroupInterval.Quarter };
			// Quarter adds three months, and 30 Nov 2015 lands on 29 Feb 2016 because February
			// 2016 has no 30th. Week of year adds seven days. Numbers step by one whatever the
			// interval, and a null dimension returns the value as it is.
			Assert.Equal(new DateTime(2016, 2, 29), DiscreteScaleEmulator.NextValue(new DateTime(2015, 11, 30), dimension));
			dimension.DateTimeGroupInterval = DateTimeGroupInterval.WeekOfYear;
			Assert.Equal(new DateTime(2015, 12, 7), DiscreteScaleEmulator.NextValue(new DateTime(2015, 11, 30), dimension));
			Assert.Equal(6, DiscreteScaleEmulator.NextValue(5, dimension));
			Assert.Equal(1.5, DiscreteScaleEmulator.NextValue(1.5, null));
			Assert.Equal(2.5, DiscreteScaleEmulator.NextValue(1.5, dimension));
		}

		[Fact]
		public void PatchDataAppendsOneRowToAFilledSlice() {
			var storage = new DataStorage();
			var dimension = new Dimension("Year") { ActualId = "DataItem0" };
			StorageColumn column = storage.CreateColumn("DataItem0", true);
			StorageSlice slice = storage.CreateSlice(new[] { column });
			// An empty slice has no last value to step from, so it stays empty. After 2023 and
			// 2024 are added, the next value, 2025, is appended once.
			DiscreteScaleEmulator.PatchData(new CalculatedSliceData(storage), dimension);
			Assert.Empty(slice);
			foreach(int year in new[] { 2023, 2024 })
				slice.AddRow(new StorageRow { [column] = StorageValue.CreateUnbound(year) });
			DiscreteScaleEmulator.PatchData(new CalculatedSliceData(storage), dimension);
			Assert.Equal(new object[] { 2023, 2024, 2025 }, slice.Select(row => row[column].MaterializedValue));
		}
	}
}
