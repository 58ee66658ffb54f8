/*
 * Defines the setfilterlevel criteria function, which acts as a pass-through. Formatting returns
 * the first operand's text, conversion to an expression returns the first operand's expression,
 * and the result type is the first operand's type. The wrapped value is therefore kept and the
 * other operands are dropped, while in-memory evaluation returns null instead.
 */
using System;
using DevExpress.Data.Filtering;
using DevExpress.Data.Linq;
using System.Linq.Expressions;
namespace DevExpress.DashboardCommon.Native {
	class DashboardSetFilterLevelFunction : ICustomFunctionOperatorFormattable, ICustomFunctionOperatorBrowsable, ICustomFunctionOperatorConvertibleToExpression, ICustomFunctionOperator {
		internal const string FunctionName = "setfilterlevel";
		internal const string ExpressionEditorName = "SetFilterLevel";
		#region ICustomFunctionOperator
		object ICustomFunctionOperator.Evaluate(params object[] operands) {
			return null;
		}
		string ICustomFunctionOperator.Name { get { return FunctionName; } }
		Type ICustomFunctionOperator.ResultType(params Type[] operands) {
			return operands[0];
		}
		#endregion
		#region ICustomFunctionOperatorFormattable
		/// <summary>
		/// For operands ("[Sales]", "'x'") the output is "[Sales]"; an empty array throws
		/// IndexOutOfRangeException.
		/// </summary>
		string ICustomFunctionOperatorFormattable.Format(Type providerType, params string[] operands) {
			return operands[0];
		}
		#endregion
		#region ICustomFunctionOperatorBrowsable
		FunctionCategory ICustomFunctionOperatorBrowsable.Category { get { return FunctionCategory.All; } }
		string ICustomFunctionOperatorBrowsable.Description { get { return string.Empty; } }
		int ICustomFunctionOperatorBrowsable.MaxOperandCount { get { return 1; } }
		int ICustomFunctionOperatorBrowsable.MinOperandCount { get { return 2; } }
		bool ICustomFunctionOperatorBrowsable.IsValidOperandCount(int count) {
			return true;
		}
		bool ICustomFunctionOperatorBrowsable.IsValidOperandType(int operandIndex, int operandCount, Type type) {
			return true;
		}
		#endregion
		#region ICustomFunctionOperatorConvertibleToExpression
		/// <summary>
		/// The converter is not used, and any operands after the first are discarded.
		/// </summary>
		Expression ICustomFunctionOperatorConvertibleToExpression.Convert(ICriteriaToExpressionConverter converter, params Expression[] operands) {
			return operands[0];
		}
		#endregion
	}
}
