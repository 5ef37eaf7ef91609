// Part of the DevExpress.Data.Filtering stand-in: reads criteria-language text into criteria nodes
// (CriteriaOperator.Parse). Fields are [Name] or plain names; values 'text' (with '' for a quote), numbers,
// #date#, True, False, null and ? (the next parameter); And/&&, Or/||, Not/!, = == <> != > >= < <= Like,
// Is [Not] Null, [Not] In (...), Between(a, b), function calls and parentheses.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;

namespace DevExpress.Data.Filtering
{
    internal class CriteriaParser
    {
        private readonly List<string> tokens = new List<string>();
        private readonly object[] parameters;
        private int pos;
        private int parameterIndex;

        internal CriteriaParser(string text, object[] parameters)
        {
            this.parameters = parameters ?? new object[0];
            Tokenize(text);
        }

        internal CriteriaOperator ParseAll()
        {
            CriteriaOperator result = ParseOr();
            if (pos < tokens.Count) throw Error("Unexpected '" + tokens[pos] + "'");
            return result;
        }

        private Exception Error(string message) { return new FormatException("Criteria syntax error: " + message); }

        private void Tokenize(string text)
        {
            int i = 0;
            while (i < text.Length)
            {
                char c = text[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                int start = i;
                if (c == '[' || c == '\'' || c == '#')
                {
                    char close = c == '[' ? ']' : c;
                    i++;
                    while (true)
                    {
                        if (i >= text.Length) throw Error("missing " + close);
                        if (text[i] == close)
                        {
                            if (c != '#' && i + 1 < text.Length && text[i + 1] == close) { i += 2; continue; }
                            i++;
                            break;
                        }
                        i++;
                    }
                }
                else if (char.IsDigit(c) || (c == '.' && i + 1 < text.Length && char.IsDigit(text[i + 1])))
                {
                    while (i < text.Length && (char.IsDigit(text[i]) || text[i] == '.')) i++;
                }
                else if (char.IsLetter(c) || c == '_')
                {
                    while (i < text.Length && (char.IsLetterOrDigit(text[i]) || text[i] == '_' || text[i] == '.')) i++;
                }
                else if (i + 1 < text.Length && Array.IndexOf(new[] { "<>", "!=", ">=", "<=", "==", "&&", "||" }, text.Substring(i, 2)) >= 0)
                {
                    i += 2;
                }
                else
                {
                    i++;
                }
                tokens.Add(text.Substring(start, i - start));
            }
        }

        private string Peek { get { return pos < tokens.Count ? tokens[pos] : null; } }

        private bool IsWord(string token, string word) { return token != null && string.Equals(token, word, StringComparison.OrdinalIgnoreCase); }

        private bool Accept(params string[] words)
        {
            foreach (string w in words)
                if (IsWord(Peek, w)) { pos++; return true; }
            return false;
        }

        private void Expect(string word)
        {
            if (!Accept(word)) throw Error("'" + word + "' expected" + (Peek == null ? " at the end" : " before '" + Peek + "'"));
        }

        private CriteriaOperator ParseOr()
        {
            List<CriteriaOperator> operands = new List<CriteriaOperator> { ParseAnd() };
            while (Accept("Or", "||")) operands.Add(ParseAnd());
            return operands.Count == 1 ? operands[0] : new GroupOperator(GroupOperatorType.Or, operands.ToArray());
        }

        private CriteriaOperator ParseAnd()
        {
            List<CriteriaOperator> operands = new List<CriteriaOperator> { ParseNot() };
            while (Accept("And", "&&")) operands.Add(ParseNot());
            return operands.Count == 1 ? operands[0] : new GroupOperator(GroupOperatorType.And, operands.ToArray());
        }

        private CriteriaOperator ParseNot()
        {
            if (Accept("Not", "!")) return new UnaryOperator(UnaryOperatorType.Not, ParseNot());
            return ParseComparison();
        }

        private CriteriaOperator ParseComparison()
        {
            CriteriaOperator left = ParsePrimary();
            string t = Peek;
            if (t == null) return left;
            switch (t.ToLowerInvariant())
            {
                case "=": case "==": pos++; return new BinaryOperator(left, ParsePrimary(), BinaryOperatorType.Equal);
                case "<>": case "!=": pos++; return new BinaryOperator(left, ParsePrimary(), BinaryOperatorType.NotEqual);
                case ">": pos++; return new BinaryOperator(left, ParsePrimary(), BinaryOperatorType.Greater);
                case ">=": pos++; return new BinaryOperator(left, ParsePrimary(), BinaryOperatorType.GreaterOrEqual);
                case "<": pos++; return new BinaryOperator(left, ParsePrimary(), BinaryOperatorType.Less);
                case "<=": pos++; return new BinaryOperator(left, ParsePrimary(), BinaryOperatorType.LessOrEqual);
                case "like": pos++; return new BinaryOperator(left, ParsePrimary(), BinaryOperatorType.Like);
                case "is":
                    pos++;
                    bool not = Accept("Not");
                    Expect("Null");
                    CriteriaOperator isNull = new UnaryOperator(UnaryOperatorType.IsNull, left);
                    return not ? new UnaryOperator(UnaryOperatorType.Not, isNull) : isNull;
                case "in":
                    pos++;
                    return new InOperator(left, ParseList());
                case "between":
                    pos++;
                    List<CriteriaOperator> range = ParseList();
                    if (range.Count != 2) throw Error("Between takes two values");
                    return new BetweenOperator(left, range[0], range[1]);
                case "not":
                    if (pos + 1 < tokens.Count && IsWord(tokens[pos + 1], "In"))
                    {
                        pos += 2;
                        return new UnaryOperator(UnaryOperatorType.Not, new InOperator(left, ParseList()));
                    }
                    return left;
                default:
                    return left;
            }
        }

        private List<CriteriaOperator> ParseList()
        {
            Expect("(");
            List<CriteriaOperator> items = new List<CriteriaOperator>();
            if (Accept(")")) return items;
            do items.Add(ParseOr()); while (Accept(","));
            Expect(")");
            return items;
        }

        private CriteriaOperator ParsePrimary()
        {
            string t = Peek;
            if (t == null) throw Error("an operand expected at the end");
            pos++;
            if (t == "(")
            {
                CriteriaOperator inner = ParseOr();
                Expect(")");
                return inner;
            }
            if (t == "-" || t == "+")
                return new UnaryOperator(t == "-" ? UnaryOperatorType.Minus : UnaryOperatorType.Plus, ParsePrimary());
            if (t[0] == '[') return new OperandProperty(t.Substring(1, t.Length - 2).Replace("]]", "]"));
            if (t[0] == '\'') return new OperandValue(t.Substring(1, t.Length - 2).Replace("''", "'"));
            if (t[0] == '#')
                return new OperandValue(DateTime.Parse(t.Substring(1, t.Length - 2), CultureInfo.InvariantCulture));
            if (t == "?")
            {
                if (parameterIndex >= parameters.Length) throw Error("no value for parameter " + (parameterIndex + 1));
                return new OperandValue(parameters[parameterIndex++]);
            }
            if (char.IsDigit(t[0]) || t[0] == '.')
            {
                if (t.IndexOf('.') >= 0) return new OperandValue(double.Parse(t, CultureInfo.InvariantCulture));
                int small;
                if (int.TryParse(t, NumberStyles.None, CultureInfo.InvariantCulture, out small)) return new OperandValue(small);
                return new OperandValue(long.Parse(t, CultureInfo.InvariantCulture));
            }
            if (char.IsLetter(t[0]) || t[0] == '_')
            {
                if (IsWord(t, "True")) return new OperandValue(true);
                if (IsWord(t, "False")) return new OperandValue(false);
                if (IsWord(t, "null")) return new OperandValue(null);
                if (Peek == "(") return Function(t, ParseList());
                return new OperandProperty(t);
            }
            throw Error("Unexpected '" + t + "'");
        }

        private static CriteriaOperator Function(string name, List<CriteriaOperator> args)
        {
            FunctionOperatorType type;
            if (Enum.TryParse(name, true, out type) && type != FunctionOperatorType.None
                && type != FunctionOperatorType.Custom && type != FunctionOperatorType.CustomNonDeterministic)
                return new FunctionOperator(type, args);
            args.Insert(0, new OperandValue(name));
            return new FunctionOperator(FunctionOperatorType.Custom, args);
        }
    }
}
