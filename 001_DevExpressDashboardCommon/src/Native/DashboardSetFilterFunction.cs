/*
 * Defines the setfilter criteria function, which supplies only a name and browsing metadata.
 * Evaluation returns null, formatting returns an empty string, and the result type equals the
 * first operand's type.
 */
using System;
using System.Linq.Expressions;
using DevExpress.PivotGrid.ServerMode.Queryable;
using DevExpress.Data.Filtering;
namespace DevExpress.DashboardCommon.Native {
	class DashboardSetFilterFunction : ICustomFunctionOperatorFormattable, ICustomFunctionOperatorBrowsable, ICustomFunctionOperator {
		internal const string FunctionName = "setfilter";
		internal const string ExpressionEditorName = "SetFilter";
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
		/// The formatted text is empty for every provider type and operand list.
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
		/// Every operand count and type is accepted, whatever the minimum and maximum above report.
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
