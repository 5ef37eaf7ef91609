/*
 * Parses a DevExpress criteria string into an operator tree and walks it recursively, rendering
 * each node as SQL text. Convert is the entry point. Visit picks a helper by node type, and each
 * helper calls Visit again for its operands, so columns and literals render the same way at any
 * depth. The table alias is passed unchanged down the whole recursion. Node kinds, operators or
 * functions without a mapping throw NotSupportedException instead of returning partial SQL.
 * ReportField is a separate holder of column settings that the converter does not reference.
 */
using DevExpress.Data.Filtering;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Gallanex.AI.Reports
{
    /// <summary>
    /// Converts a DevExpress criteria string into a SQL condition that references the columns
    /// through the given table alias, or unqualified without one. Any construct without a mapping throws NotSupportedException.
    /// </summary>
    public static class ConverterCriteriaToSql
    {
        /// <summary>
        /// Empty or whitespace input returns an empty string without parsing. Otherwise nothing is
        /// caught here, so any parse or conversion exception reaches the caller.
        /// </summary>
        public static string Convert(string filterString, string tableAlias)
        {
            if (string.IsNullOrWhiteSpace(filterString))
                return string.Empty;

            var op = CriteriaOperator.Parse(filterString);
            return Visit(op, tableAlias);
        }

        /// <summary>
        /// Pattern cases are tried in order and the first type match wins. Every helper returns to
        /// this method for its child nodes, so the alias reaches every column reference.
        /// </summary>
        private static string Visit(CriteriaOperator op, string alias)
        {
            switch (op)
            {
                case GroupOperator g:
                    return VisitGroup(g, alias);

                case BinaryOperator b:
                    return VisitBinary(b, alias);

                case UnaryOperator u:
                    return VisitUnary(u, alias);

                case InOperator i:
                    return VisitIn(i, alias);

                case BetweenOperator bw:
                    return VisitBetween(bw, alias);

                case FunctionOperator f:
                    return VisitFunction(f, alias);

                // Closing brackets in the property name are doubled so that the identifier stays
                // inside its brackets. For example, "a]b" with alias t becomes t.[a]]b], and [a]]b] with no alias.
                case OperandProperty p:
                    // Column reference
                    return $"{(string.IsNullOrEmpty(alias) ? "" : alias + ".")}[{p.PropertyName?.Replace("]", "]]")}]";

                // Literal values are written straight into the SQL text through FormatValue rather
                // than passed as parameters.
                case OperandValue v:
                    return FormatValue(v.Value);

                default:
                    throw new NotSupportedException($"Unsupported operator: {op.GetType().Name}");
            }
        }

        #region Group / Binary

        /// <summary>
        /// Operand results that are empty or whitespace are dropped. A group whose parts are all
        /// empty therefore returns an empty string, and an enclosing group drops it in turn.
        /// </summary>
        private static string VisitGroup(GroupOperator op, string alias)
        {
            var parts = op.Operands
                          .Select(o => Visit(o, alias))
                          .Where(s => !string.IsNullOrWhiteSpace(s))
                          .ToList();

            if (parts.Count == 0)
                return string.Empty;

            // DevExpress: GroupOperatorType.And / Or
            string op2 = op.OperatorType == GroupOperatorType.And ? " AND " : " OR ";
            // Any OperatorType other than And is joined with OR. Even a single part is
            // parenthesized, so And of [A] = 1 and [B] = 2 with alias t becomes (t.[A] = 1 AND
            // t.[B] = 2).
            return "(" + string.Join(op2, parts) + ")";
        }

        private static string VisitBinary(BinaryOperator op, string alias)
        {
            // Both sides are rendered before the operator is examined, so an operand without a
            // mapping throws even in a NULL comparison.
            string left = Visit(op.LeftOperand, alias);
            string right = Visit(op.RightOperand, alias);

            // NULL checks
            if (right == "NULL")
            {
                // A NULL comparison is detected from the rendered text: a right side of exactly
                // "NULL" comes from FormatValue for null or DBNull. Only the right operand is
                // checked, so [A] = null becomes t.[A] IS NULL.
                switch (op.OperatorType)
                {
                    case BinaryOperatorType.Equal:
                        return (left + " IS NULL");
                    case BinaryOperatorType.NotEqual:
                        return (left + " IS NOT NULL");
                    default:
                        // Ordering or LIKE comparisons against NULL have no SQL form here and
                        // throw.
                        throw new NotSupportedException("Invalid NULL comparison");
                }
            }

            string opText;
            switch (op.OperatorType)
            {
                case BinaryOperatorType.Equal: opText = "="; break;
                case BinaryOperatorType.NotEqual: opText = "<>"; break;
                case BinaryOperatorType.Greater: opText = ">"; break;
                case BinaryOperatorType.GreaterOrEqual: opText = ">="; break;
                case BinaryOperatorType.Less: opText = "<"; break;
                case BinaryOperatorType.LessOrEqual: opText = "<="; break;
                case BinaryOperatorType.Like: opText = "LIKE"; break;
                default:
                    throw new NotSupportedException($"Operator {op.OperatorType} not supported");
            }

            // Operands are inserted exactly as rendered, so [Price] >= 10 with alias t becomes
            // t.[Price] >= 10.
            return $"{left} {opText} {right}";
        }
        #endregion

        #region Unary

        private static string VisitUnary(UnaryOperator op, string alias)
        {
            // Only Not is mapped, and every other unary type throws. The operand is wrapped in
            // parentheses so that a compound operand keeps its grouping, e.g. NOT (t.[A] = 1).
            if (op.OperatorType == UnaryOperatorType.Not)
            {
                string operand = Visit(op.Operand, alias);
                return "NOT (" + operand + ")";
            }

            throw new NotSupportedException($"Unary {op.OperatorType} not supported");
        }

        #endregion

        #region IN / BETWEEN

        private static string VisitIn(InOperator op, string alias)
        {
            string left = Visit(op.LeftOperand, alias);
            var vals = op.Operands.Select(o => Visit(o, alias)).ToList();
            // Each listed value goes through Visit, so strings are quoted and columns qualified,
            // e.g. [Id] In (1, 2) becomes t.[Id] IN (1, 2).
            return left + " IN (" + string.Join(", ", vals) + ")";
        }

        private static string VisitBetween(BetweenOperator op, string alias)
        {
            string testx = Visit(op.TestExpression, alias);
            string start = Visit(op.BeginExpression, alias);
            string end = Visit(op.EndExpression, alias);
            // The test, begin and end expressions are each rendered through Visit, so [Age]
            // Between(18, 65) becomes t.[Age] BETWEEN 18 AND 65.
            return $"{testx} BETWEEN {start} AND {end}";
        }
        #endregion

        #region String Functions / Custom Functions

        private static string VisitFunction(FunctionOperator op, string alias)
        {
            // All arguments are rendered before the function type is checked. They are then read
            // by position with no count check.
            var args = op.Operands.Select(o => Visit(o, alias)).ToList();

            switch (op.OperatorType)
            {
                case FunctionOperatorType.None:
                    throw new NotSupportedException("Function None not supported");

                // --- string + custom functions ---
                case FunctionOperatorType.Custom:
                case FunctionOperatorType.CustomNonDeterministic:
                    // The name is the text before the first '(' in the operator's string form,
                    // uppercased, so the match ignores case.
                    string customName = op.ToString().Split('(')[0].ToUpperInvariant();

                    switch (customName)
                    {
                        case "CONTAINS":
                            // The || operator concatenates strings, so Contains([Name], 'ab')
                            // becomes t.[Name] LIKE '%' || 'ab' || '%'.
                            return $"{args[0]} LIKE '%' || {args[1]} || '%'";

                        case "STARTSWITH":
                            return $"{args[0]} LIKE {args[1]} || '%'";

                        case "ENDSWITH":
                            return $"{args[0]} LIKE '%' || {args[1]}";

                        case "ISNULL":
                            // The two-argument form returns the second argument when the first is
                            // NULL, otherwise the first.
                            return $"IIF({args[0]} IS NULL, {args[1]}, {args[0]})";

                        case "IIF":
                            return $"IIF({args[0]}, {args[1]}, {args[2]})";

                        default:
                            throw new NotSupportedException($"Custom function '{customName}' not supported");
                    }

                // --- iif ---
                case FunctionOperatorType.Iif:
                    return $"IIF({args[0]}, {args[1]}, {args[2]})";

                // --- null/empty handlers ---
                case FunctionOperatorType.IsNull:
                    // The one-argument IsNull becomes a predicate, not a value.
                    return $"{args[0]} IS NULL";

                case FunctionOperatorType.IsNullOrEmpty:
                    // The argument's SQL text appears twice, once for the NULL test and once for
                    // the empty-string test.
                    return $"({args[0]} IS NULL OR {args[0]} = '')";

                case FunctionOperatorType.Trim:
                case FunctionOperatorType.Len:
                case FunctionOperatorType.Substring:
                case FunctionOperatorType.Upper:
                case FunctionOperatorType.Lower:
                case FunctionOperatorType.Concat:
                case FunctionOperatorType.Ascii:
                case FunctionOperatorType.Char:
                case FunctionOperatorType.ToStr:
                case FunctionOperatorType.Replace:
                case FunctionOperatorType.Reverse:
                case FunctionOperatorType.Insert:
                case FunctionOperatorType.CharIndex:
                case FunctionOperatorType.Remove:
                case FunctionOperatorType.Abs:
                case FunctionOperatorType.Sqr:
                case FunctionOperatorType.Cos:
                case FunctionOperatorType.Sin:
                case FunctionOperatorType.Atn:
                case FunctionOperatorType.Exp:
                case FunctionOperatorType.Log:
                case FunctionOperatorType.Rnd:
                case FunctionOperatorType.Tan:
                case FunctionOperatorType.Power:
                case FunctionOperatorType.Sign:
                case FunctionOperatorType.Round:
                case FunctionOperatorType.Ceiling:
                case FunctionOperatorType.Floor:
                case FunctionOperatorType.Max:
                case FunctionOperatorType.Min:
                case FunctionOperatorType.Acos:
                case FunctionOperatorType.Asin:
                case FunctionOperatorType.Atn2:
                case FunctionOperatorType.BigMul:
                case FunctionOperatorType.Cosh:
                case FunctionOperatorType.Log10:
                case FunctionOperatorType.Sinh:
                case FunctionOperatorType.Tanh:
                case FunctionOperatorType.PadLeft:
                case FunctionOperatorType.PadRight:
                case FunctionOperatorType.ToInt:
                case FunctionOperatorType.ToLong:
                case FunctionOperatorType.ToFloat:
                case FunctionOperatorType.ToDouble:
                case FunctionOperatorType.ToDecimal:
                    // The listed functions are rejected with the original expression in the
                    // message, which helps locate the failing part of the filter.
                    throw new NotSupportedException(
                        $"Function '{op.OperatorType}' not supported in SQL conversion. Expression: {op}");

                case FunctionOperatorType.StartsWith:
                    return $"{args[0]} LIKE {args[1]} || '%'";

                case FunctionOperatorType.EndsWith:
                    return $"{args[0]} LIKE '%' || {args[1]}";

                case FunctionOperatorType.Contains:
                    return $"{args[0]} LIKE '%' || {args[1]} || '%'";

                // This relational pattern compares the enum's underlying values, so any function
                // type numbered above ToDecimal throws. Only unlisted values below that threshold
                // reach the default case.
                case > FunctionOperatorType.ToDecimal:
                    throw new NotSupportedException(
                        $"Function '{op.OperatorType}' not supported in SQL conversion. Expression: {op}");

                default:
                    throw new NotSupportedException(
                        $"Unhandled FunctionOperatorType '{op.OperatorType}'. Expression: {op}");
            }
        }
        #endregion

        #region Formatting

        /// <summary>
        /// Strings have embedded single quotes doubled, so O'Brien becomes 'O''Brien'. DateTime is
        /// written to the second and any fraction is dropped. A bool becomes 1 or 0. Any other
        /// value uses ToString(), so number formatting follows the current culture.
        /// </summary>
        private static string FormatValue(object value)
        {
            return value switch
            {
                null => "NULL",
                DBNull => "NULL",
                string s => "'" + s.Replace("'", "''") + "'",
                DateTime d => $"'{d:yyyy-MM-dd HH:mm:ss}'",
                bool b => b ? "1" : "0",
                _ => value.ToString()
            };
        }
     
        #endregion

    }


    /// <summary>
    /// Holds settings for one report column as plain properties and has no behavior of its own.
    /// </summary>
    public class ReportField
    {
        public string Name { get; set; }
        public string SqlExpression { get; set; }
        public Type DataType { get; set; }
        public bool IsFilterable { get; set; }
        public bool IsRange { get; set; }
        /// <summary>
        /// Starts as an empty list, so it is never null unless it is assigned null.
        /// </summary>
        public List<string> LookupValues { get; set; } = new List<string>();
    }
}
