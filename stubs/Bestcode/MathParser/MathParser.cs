// Stand-in for Bestcode.MathParser.MathParser: evaluates the arithmetic expression set in Expression when Value is
// read: numbers (invariant culture, with a decimal point), + - * / ^ (power, right-associative), unary signs,
// parentheses and the functions abs, sqrt, round, int, min, max, sin, cos, tan, exp, log (natural), log10; names
// and function names in any case. A malformed expression throws a FormatException, as the callers' Catch blocks
// expect of a parse error.
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Bestcode.MathParser
{
    public class MathParser
    {
        private string text;
        private int pos;

        /// <summary>The expression to evaluate.</summary>
        public string Expression { get; set; }

        /// <summary>Whether the parser may fold constant parts before evaluating; the result is the same either way.</summary>
        public bool OptimizationOn { get; set; }

        /// <summary>The value of Expression.</summary>
        public double Value
        {
            get
            {
                text = Expression ?? "";
                pos = 0;
                double v = Sum();
                Skip();
                if (pos < text.Length) throw new FormatException("Unexpected '" + text[pos] + "' at " + (pos + 1) + " in: " + text);
                return v;
            }
        }

        private void Skip() { while (pos < text.Length && char.IsWhiteSpace(text[pos])) pos++; }

        private bool Take(char c)
        {
            Skip();
            if (pos < text.Length && text[pos] == c) { pos++; return true; }
            return false;
        }

        private double Sum()
        {
            double v = Product();
            while (true)
            {
                if (Take('+')) v += Product();
                else if (Take('-')) v -= Product();
                else return v;
            }
        }

        private double Product()
        {
            double v = Unary();
            while (true)
            {
                if (Take('*')) v *= Unary();
                else if (Take('/')) v /= Unary();
                else return v;
            }
        }

        private double Unary()
        {
            if (Take('-')) return -Unary();
            if (Take('+')) return Unary();
            return Power();
        }

        private double Power()
        {
            double b = Atom();
            if (Take('^')) return Math.Pow(b, Unary());
            return b;
        }

        private double Atom()
        {
            Skip();
            if (pos >= text.Length) throw new FormatException("Expression ends too early: " + text);
            if (Take('('))
            {
                double v = Sum();
                if (!Take(')')) throw new FormatException("Missing ')' in: " + text);
                return v;
            }
            char c = text[pos];
            if (char.IsDigit(c) || c == '.')
            {
                int start = pos;
                while (pos < text.Length && (char.IsDigit(text[pos]) || text[pos] == '.')) pos++;
                if (pos < text.Length && (text[pos] == 'e' || text[pos] == 'E'))
                {
                    int mark = pos++;
                    if (pos < text.Length && (text[pos] == '+' || text[pos] == '-')) pos++;
                    if (pos < text.Length && char.IsDigit(text[pos])) { while (pos < text.Length && char.IsDigit(text[pos])) pos++; }
                    else pos = mark;
                }
                double n;
                if (!double.TryParse(text.Substring(start, pos - start), NumberStyles.Float, CultureInfo.InvariantCulture, out n))
                    throw new FormatException("Bad number '" + text.Substring(start, pos - start) + "' in: " + text);
                return n;
            }
            if (char.IsLetter(c))
            {
                int start = pos;
                while (pos < text.Length && (char.IsLetterOrDigit(text[pos]) || text[pos] == '_')) pos++;
                string name = text.Substring(start, pos - start).ToLowerInvariant();
                if (name == "pi") return Math.PI;
                if (!Take('(')) throw new FormatException("Unknown name '" + name + "' in: " + text);
                List<double> args = new List<double>();
                if (!Take(')'))
                {
                    do { args.Add(Sum()); } while (Take(','));
                    if (!Take(')')) throw new FormatException("Missing ')' after the arguments of " + name + " in: " + text);
                }
                return Call(name, args);
            }
            throw new FormatException("Unexpected '" + c + "' at " + (pos + 1) + " in: " + text);
        }

        private double Call(string name, List<double> a)
        {
            switch (name)
            {
                case "abs": return Math.Abs(One(name, a));
                case "sqrt": return Math.Sqrt(One(name, a));
                case "round": return a.Count == 2 ? Math.Round(a[0], (int)a[1], MidpointRounding.AwayFromZero) : Math.Round(One(name, a), MidpointRounding.AwayFromZero);
                case "int": return Math.Truncate(One(name, a));
                case "sin": return Math.Sin(One(name, a));
                case "cos": return Math.Cos(One(name, a));
                case "tan": return Math.Tan(One(name, a));
                case "exp": return Math.Exp(One(name, a));
                case "log": return Math.Log(One(name, a));
                case "log10": return Math.Log10(One(name, a));
                case "min":
                case "max":
                    if (a.Count == 0) throw new FormatException(name + " needs at least one argument in: " + text);
                    double r = a[0];
                    foreach (double x in a) r = name == "min" ? Math.Min(r, x) : Math.Max(r, x);
                    return r;
                default: throw new FormatException("Unknown function '" + name + "' in: " + text);
            }
        }

        private double One(string name, List<double> a)
        {
            if (a.Count != 1) throw new FormatException(name + " takes one argument in: " + text);
            return a[0];
        }
    }
}
