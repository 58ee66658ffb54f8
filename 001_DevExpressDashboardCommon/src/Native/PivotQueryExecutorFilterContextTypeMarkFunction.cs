/*
 * Defines the pivotqueryexecutorfiltercontexttypemark criteria function, which supplies only a
 * name and browsing metadata. Evaluation returns null, formatting returns an empty string, and the
 * result type is the first operand's type.
 */
using System;
using DevExpress.Data.Filtering;
namespace DevExpress.DashboardCommon.Native {
	class PivotQueryExecutorFilterContextTypeMarkFunction : ICustomFunctionOperatorFormattable, ICustomFunctionOperatorBrowsable, ICustomFunctionOperator {
		internal const string FunctionName = "pivotqueryexecutorfiltercontexttypemark";
		internal const string ExpressionEditorName = "PivotQueryExecutorFilterContextType";
		#region ICustomFunctionOperator
		/// <summary>
		/// Ignores its operands and always yields null.
		/// </summary>
		object ICustomFunctionOperator.Evaluate(params object[] operands) {
			return null;
		}
		string ICustomFunctionOperator.Name { get { return FunctionName; } }
		/// <summary>
		/// An empty operand type array throws IndexOutOfRangeException.
		/// </summary>
		Type ICustomFunctionOperator.ResultType(params Type[] operands) {
			return operands[0];
		}
		#endregion
		#region ICustomFunctionOperatorFormattable
		/// <summary>
		/// The output is empty for every provider type and operand list.
		/// </summary>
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
		/// Every count and operand type is accepted, whatever the bounds above report.
		/// </summary>
		bool ICustomFunctionOperatorBrowsable.IsValidOperandCount(int count) {
			return true;
		}
		bool ICustomFunctionOperatorBrowsable.IsValidOperandType(int operandIndex, int operandCount, Type type) {
			return true;
		}
		#endregion
	}
}
