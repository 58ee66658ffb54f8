/*
 * Describes a criteria-language custom function whose name is set at construction and defaults to
 * FunctionName. It answers the function-operator, formatting, browsing and queryable-conversion
 * interfaces but computes nothing. Evaluation and LINQ conversion yield null, formatting yields an
 * empty string, and the result type is taken from the first operand.
 */
using DevExpress.Data.Filtering;
using DevExpress.PivotGrid.ServerMode.Queryable;
using System;
using System.Linq.Expressions;
namespace DevExpress.DashboardCommon.Native {
	public class DashboardAggrDataSourceFunction : ICustomFunctionOperatorFormattable, ICustomFunctionOperatorBrowsable, ICustomFunctionOperator, IQueryableConvertible {
		internal const string FunctionName = "aggrdatasource";
		internal const string ExpressionEditorName = "AggrDataSource";
		/// <summary>
		/// Returned by Name; the parameterless constructor sets it to FunctionName.
		/// </summary>
		string name;
		public DashboardAggrDataSourceFunction() : this(FunctionName) {
		}
		public DashboardAggrDataSourceFunction(string name) {
			this.name = name;
		}
		#region ICustomFunctionOperator
		/// <summary>
		/// Ignores the operands and always returns null.
		/// </summary>
		object ICustomFunctionOperator.Evaluate(params object[] operands) {
			return null;
		}
		string ICustomFunctionOperator.Name { get { return name; } }
		/// <summary>
		/// Passes the first operand's type through, so an empty array throws
		/// IndexOutOfRangeException.
		/// </summary>
		Type ICustomFunctionOperator.ResultType(params Type[] operands) {
			return operands[0];
		}
		#endregion
		#region ICustomFunctionOperatorFormattable
		string ICustomFunctionOperatorFormattable.Format(Type providerType, params string[] operands) {
			return string.Empty; 
		}
		#endregion
		#region ICustomFunctionOperatorBrowsable
		FunctionCategory ICustomFunctionOperatorBrowsable.Category { get { return FunctionCategory.All; } }
		string ICustomFunctionOperatorBrowsable.Description { get { return string.Empty; } }
		int ICustomFunctionOperatorBrowsable.MaxOperandCount { get { return 1; } }
		int ICustomFunctionOperatorBrowsable.MinOperandCount { get { return 2; } }
		/// <summary>
		/// These two checks accept every count and every operand type, so the bounds reported above
		/// are not applied here.
		/// </summary>
		bool ICustomFunctionOperatorBrowsable.IsValidOperandCount(int count) {
			return true;
		}
		bool ICustomFunctionOperatorBrowsable.IsValidOperandType(int operandIndex, int operandCount, Type type) {
			return true;
		}
		#endregion
		#region IQueryableConvertible
		QueryableKind IQueryableConvertible.QueryableKind {
			get {
				return QueryableKind.Function;
			}
		}
		/// <summary>
		/// Produces no expression, whatever the operands or converter.
		/// </summary>
		Expression IQueryableConvertible.Convert(DevExpress.Data.Filtering.CriteriaOperatorCollection operands, Expression thisExpression, DevExpress.Data.Linq.ICriteriaToExpressionConverter converter) {
			return null;
		}
		#endregion
	}
}
