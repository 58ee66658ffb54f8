/*
 * Defines the usefilter criteria function, which computes nothing itself: evaluation returns null
 * and formatting returns an empty string. It also holds a static helper that reads another
 * function operator's operands. The helper treats every operand after the first two as a grouping
 * criterion. If the last of these is a nested usefilter call, the helper strips that call and
 * turns its second operand's text into a FilterContextType, written back through the ref
 * parameter.
 */
using System;
using DevExpress.Data.Filtering;
using System.Linq;
using System.Collections.Generic;
using DevExpress.PivotGrid.CriteriaVisitors;
namespace DevExpress.DashboardCommon.Native {
	class DashboardSetAggregateFilterLevelFunction : ICustomFunctionOperatorFormattable, ICustomFunctionOperatorBrowsable, ICustomFunctionOperator {
		internal const string FunctionName = "usefilter";
		internal const string ExpressionEditorName = "UseFilter";
		/// <summary>
		/// Example: for operands (a, b, X, Y, usefilter(f, 'TopN')) the result is [X, Y] and cType
		/// becomes TopN. For (a, b, X) the result is [X] and cType stays as the caller passed it.
		/// </summary>
		public static List<CriteriaOperator> DeterminateGroupingCriterias(FunctionOperator theOp,
			ref FilterContextType cType) {
			List<CriteriaOperator> availableGroupCriterias = theOp.Operands.Skip(2).ToList();
			if(availableGroupCriterias.Count > 0) {
				FunctionOperator filterOperator = availableGroupCriterias[availableGroupCriterias.Count - 1] as FunctionOperator;
				if(!ReferenceEquals(null, filterOperator) && BaseCriteriaVisitor.IsCustomFunction(filterOperator, FunctionName)) {
					availableGroupCriterias.RemoveAt(availableGroupCriterias.Count - 1);
					// Only a constant string at index 1 of the nested call counts. A missing
					// operand, a non-constant or a non-string value leaves cType unchanged,
					// although the nested call is still removed.
					OperandValue cTypeOperand = filterOperator.Operands.Skip(1).FirstOrDefault() as OperandValue;
					if(!ReferenceEquals(null, cTypeOperand)) {
						string cTypeStr = cTypeOperand.Value as string;
						if(cTypeStr != null) {
							// Matching ignores case, and text matching none of the names below
							// leaves cType as it was.
							cTypeStr = cTypeStr.ToLower();
							if(cTypeStr == "none" || cTypeStr == "empty") {
								cType = FilterContextType.DataSource;
							}
							if(cTypeStr == "all") {
								cType = FilterContextType.MasterFilter;
							}
							if(cTypeStr == "drilldown") {
								cType = FilterContextType.DrillDown;
							}
							if(cTypeStr == "itemfilter") {
								cType = FilterContextType.ItemFilter;
							}
							if(cTypeStr == "topn") {
								cType = FilterContextType.TopN;
							}
						}
					}
				}
			}
			return availableGroupCriterias;
		}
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
		string ICustomFunctionOperatorFormattable.Format(Type providerType, params string[] operands) {
			return String.Empty; 
		}
		#endregion
		#region ICustomFunctionOperatorBrowsable
		FunctionCategory ICustomFunctionOperatorBrowsable.Category { get { return FunctionCategory.All; } }
		string ICustomFunctionOperatorBrowsable.Description { get { return String.Empty; } }
		int ICustomFunctionOperatorBrowsable.MaxOperandCount { get { return 1; } }
		int ICustomFunctionOperatorBrowsable.MinOperandCount { get { return 2; } }
		bool ICustomFunctionOperatorBrowsable.IsValidOperandCount(int count) {
			return true;
		}
		bool ICustomFunctionOperatorBrowsable.IsValidOperandType(int operandIndex, int operandCount, Type type) {
			return true;
		}
		#endregion
	}
}
