// Stand-in for DevExpress.Data.Filtering (criteria trees and custom function interfaces), DevExpress.Data.Linq,
// DevExpress.Data.IO and the criteria visitors and server-mode query interfaces of DevExpress.PivotGrid.
// The criteria text holds properties [x], values ('text', numbers, True, False, null), the operators
// Or, And, Not, = <> < > <= >=, + - * / % and function calls name(...); every call is kept as a custom
// function whose first operand is its name.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Text.RegularExpressions;
using System.Threading;
using DevExpress.Data.Filtering;

namespace DevExpress.Data.Filtering {
	/// <summary>A criteria tree; two trees are equal when they print the same text.</summary>
	public abstract partial class CriteriaOperator {
		/// <summary>
		/// Syntax errors throw FormatException in this stub, whereas DevExpress's
		/// CriteriaOperator.Parse throws CriteriaParserException.
		/// </summary>
		public static CriteriaOperator Parse(string criteria) { return new CriteriaParser(criteria).Parse(); }
		public static string ToString(CriteriaOperator criteria) { return ReferenceEquals(criteria, null) ? null : criteria.ToString(); }
		public override bool Equals(object obj) { return obj is CriteriaOperator other && ToString() == other.ToString(); }
		public override int GetHashCode() { return ToString().GetHashCode(); }
		internal static string Wrap(CriteriaOperator operand, int precedence) {
			return operand is BinaryOperator binary && BinaryOperator.Precedence(binary.OperatorType) < precedence ? "(" + operand + ")" : operand.ToString();
		}
	}
	public partial class CriteriaOperatorCollection : List<CriteriaOperator> { }
	public enum FunctionOperatorType { Custom }
	public partial class FunctionOperator : CriteriaOperator {
		public FunctionOperator(FunctionOperatorType operatorType, IEnumerable<CriteriaOperator> operands) {
			OperatorType = operatorType;
			Operands.AddRange(operands);
		}
		public FunctionOperatorType OperatorType { get; }
		public CriteriaOperatorCollection Operands { get; } = new CriteriaOperatorCollection();
		public override string ToString() {
			return ((OperandValue)Operands[0]).Value + "(" + string.Join(", ", Operands.Skip(1)) + ")";
		}
	}
	public partial class OperandValue : CriteriaOperator {
		public OperandValue(object value) { Value = value; }
		public object Value { get; }
		public override string ToString() {
			if(Value is string text)
				return "'" + text.Replace("'", "''") + "'";
			if(Value is bool flag)
				return flag ? "True" : "False";
			return Value == null ? "null" : Convert.ToString(Value, CultureInfo.InvariantCulture);
		}
	}
	public partial class OperandProperty : CriteriaOperator {
		public OperandProperty(string propertyName) { PropertyName = propertyName; }
		public string PropertyName { get; }
		public override string ToString() { return "[" + PropertyName + "]"; }
	}
	public enum BinaryOperatorType { Or, And, Equal, NotEqual, Less, Greater, LessOrEqual, GreaterOrEqual, Plus, Minus, Multiply, Divide, Modulo }
	public class BinaryOperator : CriteriaOperator {
		internal static readonly string[] Symbols = { "Or", "And", "=", "<>", "<", ">", "<=", ">=", "+", "-", "*", "/", "%" };
		public BinaryOperator(CriteriaOperator left, CriteriaOperator right, BinaryOperatorType type) { LeftOperand = left; RightOperand = right; OperatorType = type; }
		public CriteriaOperator LeftOperand { get; }
		public CriteriaOperator RightOperand { get; }
		public BinaryOperatorType OperatorType { get; }
		/// <summary>Or 0, And 1, comparisons 3, + and - 4, * / % 5 (Not is 2).</summary>
		internal static int Precedence(BinaryOperatorType type) { return type <= BinaryOperatorType.And ? (int)type : type <= BinaryOperatorType.GreaterOrEqual ? 3 : type <= BinaryOperatorType.Minus ? 4 : 5; }
		public override string ToString() {
			int precedence = Precedence(OperatorType);
			return Wrap(LeftOperand, precedence) + " " + Symbols[(int)OperatorType] + " " + Wrap(RightOperand, precedence + 1);
		}
	}
	public enum UnaryOperatorType { Not, Minus }
	public class UnaryOperator : CriteriaOperator {
		public UnaryOperator(UnaryOperatorType type, CriteriaOperator operand) { OperatorType = type; Operand = operand; }
		public UnaryOperatorType OperatorType { get; }
		public CriteriaOperator Operand { get; }
		public override string ToString() { return (OperatorType == UnaryOperatorType.Not ? "Not " : "-") + Wrap(Operand, 6); }
	}
	/// <summary>Reads criteria text by recursive descent, one precedence level a method.</summary>
	class CriteriaParser {
		static readonly Regex token = new Regex(@"\s*(\[[^\]]*\]|'(?:[^']|'')*'|\d+(?:\.\d+)?|[A-Za-z_]\w*|<>|<=|>=|!=|==|.)");
		readonly List<string> tokens = new List<string>();
		int position;
		public CriteriaParser(string text) {
			for(Match match = token.Match(text.TrimEnd()); match.Success && match.Length > 0; match = match.NextMatch())
				tokens.Add(match.Groups[1].Value);
		}
		public CriteriaOperator Parse() {
			CriteriaOperator result = Binary(0);
			if(position < tokens.Count)
				throw new FormatException("Unexpected '" + tokens[position] + "'");
			return result;
		}
		string Peek { get { return position < tokens.Count ? tokens[position] : null; } }
		bool Take(string text) {
			if(!string.Equals(Peek, text, StringComparison.OrdinalIgnoreCase))
				return false;
			position++;
			return true;
		}
		void Expect(string text) {
			if(!Take(text))
				throw new FormatException("'" + text + "' expected at '" + Peek + "'");
		}
		CriteriaOperator Binary(int precedence) {
			if(precedence == 2)
				return Take("Not") ? new UnaryOperator(UnaryOperatorType.Not, Binary(2)) : Binary(3);
			if(precedence == 6)
				return Take("-") ? new UnaryOperator(UnaryOperatorType.Minus, Binary(6)) : Primary();
			CriteriaOperator left = Binary(precedence + 1);
			while(true) {
				string symbol = Peek == "==" ? "=" : Peek == "!=" ? "<>" : Peek;
				int index = Array.FindIndex(BinaryOperator.Symbols, s => string.Equals(s, symbol, StringComparison.OrdinalIgnoreCase));
				if(index < 0 || BinaryOperator.Precedence((BinaryOperatorType)index) != precedence)
					return left;
				position++;
				left = new BinaryOperator(left, Binary(precedence + 1), (BinaryOperatorType)index);
			}
		}
		CriteriaOperator Primary() {
			string text = Peek ?? throw new FormatException("Unexpected end of criteria");
			position++;
			if(text == "(") {
				CriteriaOperator result = Binary(0);
				Expect(")");
				return result;
			}
			if(text[0] == '[')
				return new OperandProperty(text.Substring(1, text.Length - 2));
			if(text[0] == '\'')
				return new OperandValue(text.Substring(1, text.Length - 2).Replace("''", "'"));
			if(char.IsDigit(text[0]))
				return new OperandValue(text.Contains(".") ? (object)decimal.Parse(text, CultureInfo.InvariantCulture) : int.Parse(text, CultureInfo.InvariantCulture));
			if(!char.IsLetter(text[0]) && text[0] != '_')
				throw new FormatException("Unexpected '" + text + "'");
			if(!Take("(")) {
				string word = text.ToLowerInvariant();
				return word == "null" ? new OperandValue(null) : word == "true" || word == "false" ? new OperandValue(word == "true") : throw new FormatException("Unexpected '" + text + "'");
			}
			// Every call becomes a Custom function here, built-in names such as Iif included.
			// DevExpress parses its built-in functions into their own FunctionOperatorType values.
			var operands = new List<CriteriaOperator> { new OperandValue(text) };
			if(!Take(")")) {
				do
					operands.Add(Binary(0));
				while(Take(","));
				Expect(")");
			}
			return new FunctionOperator(FunctionOperatorType.Custom, operands);
		}
	}
	public enum FunctionCategory { All }
	public partial interface ICustomFunctionOperator {
		object Evaluate(params object[] operands);
		string Name { get; }
		Type ResultType(params Type[] operands);
	}
	public partial interface ICustomFunctionOperatorFormattable {
		string Format(Type providerType, params string[] operands);
	}
	public partial interface ICustomFunctionOperatorBrowsable {
		FunctionCategory Category { get; }
		string Description { get; }
		int MaxOperandCount { get; }
		int MinOperandCount { get; }
		bool IsValidOperandCount(int count);
		bool IsValidOperandType(int operandIndex, int operandCount, Type type);
	}
	public partial interface ICustomFunctionOperatorConvertibleToExpression {
		Expression Convert(Data.Linq.ICriteriaToExpressionConverter converter, params Expression[] operands);
	}
}
namespace DevExpress.Data.Linq {
	public partial interface ICriteriaToExpressionConverter { }
	/// <summary>Turns row-level criteria into a LINQ expression over a row; function calls are not converted.</summary>
	public class CriteriaToExpressionConverter : ICriteriaToExpressionConverter {
		static readonly ExpressionType[] binaryTypes = { ExpressionType.OrElse, ExpressionType.AndAlso, ExpressionType.Equal, ExpressionType.NotEqual,
			ExpressionType.LessThan, ExpressionType.GreaterThan, ExpressionType.LessThanOrEqual, ExpressionType.GreaterThanOrEqual,
			ExpressionType.Add, ExpressionType.Subtract, ExpressionType.Multiply, ExpressionType.Divide, ExpressionType.Modulo };
		public Expression Convert(Expression row, CriteriaOperator criteria) {
			switch(criteria) {
				case OperandProperty property:
					return Expression.PropertyOrField(row, property.PropertyName);
				case OperandValue value:
					return Expression.Constant(value.Value);
				case UnaryOperator unary:
					Expression operand = Convert(row, unary.Operand);
					return unary.OperatorType == UnaryOperatorType.Not ? Expression.Not(operand) : Expression.Negate(operand);
				case BinaryOperator binary:
					Expression left = Convert(row, binary.LeftOperand), right = Convert(row, binary.RightOperand);
					// Numbers of different types meet as decimals.
					if(left.Type != right.Type) {
						left = Expression.Convert(left, typeof(decimal));
						right = Expression.Convert(right, typeof(decimal));
					}
					return Expression.MakeBinary(binaryTypes[(int)binary.OperatorType], left, right);
				default:
					// Function calls fall through to this default and throw. The DevExpress
					// converter also turns built-in functions into expressions.
					throw new NotSupportedException("Cannot convert " + criteria);
			}
		}
	}
}
namespace DevExpress.Data.IO {
	public partial class TypedBinaryWriter : BinaryWriter {
		public TypedBinaryWriter(Stream output) : base(output) { }
	}
	public partial class TypedBinaryReader : BinaryReader {
		public TypedBinaryReader(Stream input) : base(input) { }
	}
}
namespace DevExpress.PivotGrid.CriteriaVisitors {
	public partial class BaseCriteriaVisitor {
		/// <summary>The name of a custom function call (its first operand), or null for any other function.</summary>
		public static string GetCustomFunctionName(FunctionOperator function) {
			return function.OperatorType == FunctionOperatorType.Custom ? (function.Operands.FirstOrDefault() as OperandValue)?.Value as string : null;
		}
		public static bool IsCustomFunction(FunctionOperator function, string name) {
			return string.Equals(GetCustomFunctionName(function), name, StringComparison.OrdinalIgnoreCase);
		}
	}
	/// <summary>Rebuilds a criteria tree bottom-up, letting a subclass replace properties and functions.</summary>
	public abstract partial class CriteriaPatcherBase {
		public CriteriaOperator Process(CriteriaOperator criteria) {
			if(criteria is OperandProperty property)
				return Visit(property);
			if(criteria is FunctionOperator function)
				return Visit(function);
			if(criteria is BinaryOperator binary)
				return new BinaryOperator(Process(binary.LeftOperand), Process(binary.RightOperand), binary.OperatorType);
			if(criteria is UnaryOperator unary)
				return new UnaryOperator(unary.OperatorType, Process(unary.Operand));
			return criteria;
		}
		public virtual CriteriaOperator Visit(OperandProperty theOperand) { return theOperand; }
		public virtual CriteriaOperator Visit(FunctionOperator theOperator) {
			return new FunctionOperator(theOperator.OperatorType, theOperator.Operands.Select(Process));
		}
	}
}
namespace DevExpress.PivotGrid.ServerMode {
	/// <summary>The criteria language an executor takes.</summary>
	public enum CriteriaSyntax { Linq }
	public partial class ServerModeColumnModel {
		public ServerModeColumnModel(string name, Type dataType) { Name = name; DataType = dataType; }
		public string Name { get; }
		public Type DataType { get; }
	}
	/// <summary>The rows that pass Filter (null: all), grouped by Groups, with one value a summary call such as Sum([Amount]).</summary>
	public partial class ServerModeQueryCriteria {
		public ServerModeQueryCriteria(CriteriaOperator filter, IEnumerable<CriteriaOperator> groups, IEnumerable<CriteriaOperator> summaries) {
			Filter = filter;
			Groups = groups.ToArray();
			Summaries = summaries.ToArray();
		}
		public CriteriaOperator Filter { get; }
		public CriteriaOperator[] Groups { get; }
		public CriteriaOperator[] Summaries { get; }
	}
	/// <summary>A summary (Sum, Count, Min, Max, Avg) over the groups of Query, one value for each of its summaries.</summary>
	public partial class NestedSummaryServerModeQueryCriteria {
		public NestedSummaryServerModeQueryCriteria(ServerModeQueryCriteria query, string summaryType) { Query = query; SummaryType = summaryType; }
		public ServerModeQueryCriteria Query { get; }
		public string SummaryType { get; }
	}
	/// <summary>One row a group: the group values, then the summary values.</summary>
	public partial interface IPivotQueryResult {
		List<object[]> Rows { get; }
	}
	public class PivotQueryResult : IPivotQueryResult {
		public PivotQueryResult(List<object[]> rows) { Rows = rows; }
		public List<object[]> Rows { get; }
	}
	public partial interface IPivotQueryExecutor {
		bool Connected { get; }
		CriteriaSyntax CriteriaSyntax { get; }
		IEnumerable<ServerModeColumnModel> GetColumns();
		List<object> GetQueryResult(NestedSummaryServerModeQueryCriteria query);
		IPivotQueryResult GetQueryResult(ServerModeQueryCriteria query, CancellationToken cancellationToken);
		Type ValidateCriteria(CriteriaOperator criteria, bool? exactType);
	}
}
namespace DevExpress.PivotGrid.ServerMode.Queryable {
	public enum QueryableKind { Function }
	public partial interface IQueryableConvertible {
		QueryableKind QueryableKind { get; }
		Expression Convert(CriteriaOperatorCollection operands, Expression thisExpression, Data.Linq.ICriteriaToExpressionConverter converter);
	}
}
