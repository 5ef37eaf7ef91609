// Stands in for the SQL Server dialect ACT!'s reporting provider takes (its database is SQL Server): rewrites the
// forms the add-ons' queries use into SQLite's where SQLite has no function of the same name and syntax: TOP n (as
// LIMIT n), ISNULL, LEN, LEFT/RIGHT, string +, N'..', WITH (NOLOCK), the table GROUP named bare, and the date part / type arguments of DATEADD,
// DATEDIFF, DATEPART, DATENAME and CONVERT (as strings, for the functions SqlServerFunctions registers).
// Brackets and the other functions (GETDATE, CHARINDEX, YEAR ...) are SQLite's or registered.
using System;
using System.Collections.Generic;
using System.Text;

namespace OleDbProviders
{
    internal static class SqlServerDialect
    {
        private enum Kind { Word, Number, Text, Quoted, Symbol, Space }

        private class Token
        {
            internal Kind Kind;
            internal string Value;
            internal Token(Kind kind, string value) { Kind = kind; Value = value; }
            internal bool Is(string word) { return Kind == Kind.Word && string.Equals(Value, word, StringComparison.OrdinalIgnoreCase); }
            public override string ToString() { return Value; }
        }

        private static List<Token> Tokens(string sql)
        {
            var tokens = new List<Token>();
            int i = 0;
            while (i < sql.Length)
            {
                char c = sql[i];
                int start = i;
                if (char.IsWhiteSpace(c))
                {
                    while (i < sql.Length && char.IsWhiteSpace(sql[i])) i++;
                    tokens.Add(new Token(Kind.Space, sql.Substring(start, i - start)));
                }
                else if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < sql.Length && sql[i + 1] == '\'' && (i == 0 || !char.IsLetterOrDigit(sql[i - 1]))))
                {
                    if (c != '\'') { i++; start = i; }    // N'..': SQLite's strings are Unicode
                    i++;
                    while (i < sql.Length) { if (sql[i] == '\'') { if (i + 1 < sql.Length && sql[i + 1] == '\'') i += 2; else { i++; break; } } else i++; }
                    tokens.Add(new Token(Kind.Text, sql.Substring(start, i - start)));
                }
                else if (c == '[' || c == '"')
                {
                    char end = c == '[' ? ']' : '"';
                    i++;
                    while (i < sql.Length && sql[i] != end) i++;
                    i = Math.Min(i + 1, sql.Length);
                    tokens.Add(new Token(Kind.Quoted, sql.Substring(start, i - start)));
                }
                else if (char.IsLetter(c) || c == '_' || c == '@' || c == '#')
                {
                    while (i < sql.Length && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '@' || sql[i] == '#' || sql[i] == '$')) i++;
                    tokens.Add(new Token(Kind.Word, sql.Substring(start, i - start)));
                }
                else if (char.IsDigit(c))
                {
                    while (i < sql.Length && (char.IsLetterOrDigit(sql[i]) || sql[i] == '.')) i++;
                    tokens.Add(new Token(Kind.Number, sql.Substring(start, i - start)));
                }
                else
                {
                    i++;
                    tokens.Add(new Token(Kind.Symbol, c.ToString()));
                }
            }
            return tokens;
        }

        /// <summary>The next token that is not white space, from index i on (-1 for none).</summary>
        private static int Next(List<Token> t, int i)
        {
            while (i < t.Count && t[i].Kind == Kind.Space) i++;
            return i < t.Count ? i : -1;
        }

        private static int Previous(List<Token> t, int i)
        {
            while (i >= 0 && t[i].Kind == Kind.Space) i--;
            return i;
        }

        private static readonly System.Text.RegularExpressions.Regex UsDate = new System.Text.RegularExpressions.Regex(
            @"^'(\d{1,2}/\d{1,2}/\d{4}|\d{4}/\d{1,2}/\d{1,2})( \d{1,2}:\d{2}(:\d{2})?( ?[AP]M)?)?'$", System.Text.RegularExpressions.RegexOptions.IgnoreCase);

        /// <summary>A date literal SQL Server reads as a date (m/d/yyyy or yyyy/m/d [time]) in the form the database holds dates in.</summary>
        private static string DateLiteral(string literal)
        {
            DateTime d;
            if (UsDate.IsMatch(literal) && DateTime.TryParse(literal.Trim('\''), System.Globalization.CultureInfo.GetCultureInfo("en-US"), System.Globalization.DateTimeStyles.None, out d))
                return "'" + d.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "'";
            return literal;
        }

        internal static string Translate(string sql)
        {
            List<Token> t = Tokens(sql);
            // the LIMIT each open parenthesis (and the statement, at depth 0) gets from a TOP in it
            var limits = new Dictionary<int, string>();
            var output = new StringBuilder();
            int depth = 0;
            for (int i = 0; i < t.Count; i++)
            {
                Token k = t[i];
                int n = Next(t, i + 1);
                Token next = n < 0 ? null : t[n];
                if (k.Kind == Kind.Word)
                {
                    if ((k.Is("ISNULL") || k.Is("LEN") || k.Is("LEFT") || k.Is("RIGHT")) && next != null && next.Value == "(")
                    {
                        output.Append(k.Is("ISNULL") ? "IFNULL" : k.Is("LEN") ? "LENGTH" : "SQL" + k.Value.ToUpperInvariant());
                        continue;
                    }
                    if ((k.Is("DATEADD") || k.Is("DATEDIFF") || k.Is("DATEPART") || k.Is("DATENAME") || k.Is("CONVERT")) && next != null && next.Value == "(")
                    {
                        // the first argument (a date part or a type, up to the comma) becomes a string
                        int a = Next(t, n + 1);
                        int j = a, level = 0;
                        var arg = new StringBuilder();
                        while (j >= 0 && j < t.Count && !(level == 0 && (t[j].Value == "," || t[j].Value == ")")))
                        {
                            if (t[j].Value == "(") level++;
                            if (t[j].Value == ")") level--;
                            arg.Append(t[j].Value);
                            j++;
                        }
                        if (j >= 0 && j < t.Count && t[j].Value == ",")
                        {
                            output.Append(k.Value.ToUpperInvariant()).Append("('").Append(arg.ToString().Trim().Replace("'", "")).Append("'");
                            depth++;
                            i = j - 1;
                            continue;
                        }
                    }
                    if (k.Is("TOP") && next != null)
                    {
                        int p = Previous(t, i - 1);
                        if (p >= 0 && (t[p].Is("SELECT") || t[p].Is("DISTINCT") || t[p].Is("ALL")))
                        {
                            // TOP n, TOP (n), TOP n PERCENT (100 PERCENT: all rows)
                            int j = n;
                            bool paren = t[j].Value == "(";
                            if (paren) j = Next(t, j + 1);
                            string count = t[j].Value;
                            if (paren) j = Next(t, j + 1);
                            int after = Next(t, j + 1);
                            if (after >= 0 && t[after].Is("PERCENT")) j = after;
                            else limits[depth] = count;
                            i = j;
                            continue;
                        }
                    }
                    if (k.Is("WITH") && next != null && next.Value == "(")
                    {
                        int h = Next(t, n + 1);
                        int close = h < 0 ? -1 : Next(t, h + 1);
                        if (h >= 0 && t[h].Is("NOLOCK") && close >= 0 && t[close].Value == ")") { i = close; continue; }
                    }
                    // the GROUP table named bare (not GROUP BY), as ACT!'s provider takes it
                    if (k.Is("GROUP") && (next == null || !next.Is("BY"))) { output.Append("\"GROUP\""); continue; }
                }
                if (k.Kind == Kind.Symbol)
                {
                    if (k.Value == "(") depth++;
                    if (k.Value == ")")
                    {
                        string limit;
                        if (limits.TryGetValue(depth, out limit)) { output.Append(" LIMIT ").Append(limit); limits.Remove(depth); }
                        depth--;
                    }
                    if (k.Value == ";" && depth == 0)
                    {
                        string limit;
                        if (limits.TryGetValue(0, out limit)) { output.Append(" LIMIT ").Append(limit); limits.Remove(0); }
                    }
                    if (k.Value == "+")
                    {
                        // string + string: SQLite's ||
                        int p = Previous(t, i - 1);
                        if ((p >= 0 && t[p].Kind == Kind.Text) || (next != null && next.Kind == Kind.Text)) { output.Append("||"); continue; }
                    }
                }
                if (k.Kind == Kind.Text) { output.Append(DateLiteral(k.Value)); continue; }
                output.Append(k.Value);
            }
            string rest;
            if (limits.TryGetValue(0, out rest)) output.Append(" LIMIT ").Append(rest);
            return output.ToString();
        }
    }
}
