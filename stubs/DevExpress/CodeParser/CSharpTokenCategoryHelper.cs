// Stands in for the C# tokenizer of DevExpress.CodeParser (outside code that can't be had): splits C# text into keywords,
// identifiers, strings, chars, comments, numbers, operators and preprocessor lines. Positions are line and offset from 1;
// a token's End is the place just after its last character. Lines end at '\n'. Whitespace makes no token.
namespace DevExpress.CodeParser
{
    internal class CSharpTokenCategoryHelper : ITokenCategoryHelper
    {
        private static readonly System.Collections.Generic.HashSet<string> Keywords = new System.Collections.Generic.HashSet<string>
        {
            "abstract", "as", "base", "bool", "break", "byte", "case", "catch", "char", "checked", "class", "const", "continue",
            "decimal", "default", "delegate", "do", "double", "else", "enum", "event", "explicit", "extern", "false", "finally",
            "fixed", "float", "for", "foreach", "goto", "if", "implicit", "in", "int", "interface", "internal", "is", "lock", "long",
            "namespace", "new", "null", "object", "operator", "out", "override", "params", "private", "protected", "public",
            "readonly", "ref", "return", "sbyte", "sealed", "short", "sizeof", "stackalloc", "static", "string", "struct", "switch",
            "this", "throw", "true", "try", "typeof", "uint", "ulong", "unchecked", "unsafe", "ushort", "using", "virtual", "void",
            "volatile", "while", "var", "async", "await", "dynamic", "nameof", "yield", "when"
        };

        public TokenCollection GetTokens(string code)
        {
            var tokens = new TokenCollection();
            string s = code ?? string.Empty;
            int i = 0;
            while (i < s.Length)
            {
                char c = s[i];
                int start = i;
                TokenCategory category;
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '/' && At(s, i + 1) == '/')
                {
                    category = At(s, i + 2) == '/' ? TokenCategory.XmlComment : TokenCategory.Comment;
                    while (i < s.Length && s[i] != '\n' && s[i] != '\r') i++;
                }
                else if (c == '/' && At(s, i + 1) == '*')
                {
                    category = TokenCategory.Comment;
                    int close = s.IndexOf("*/", i + 2, System.StringComparison.Ordinal);
                    i = close < 0 ? s.Length : close + 2;
                }
                else if (c == '#' && LineIsBlankBefore(s, i))
                {
                    category = TokenCategory.PreprocessorKeyword;
                    i++;
                    while (i < s.Length && char.IsLetter(s[i])) i++;
                }
                else if (c == '"' || ((c == '@' || c == '$') && (At(s, i + 1) == '"' || ((At(s, i + 1) == '@' || At(s, i + 1) == '$') && At(s, i + 2) == '"'))))
                {
                    category = TokenCategory.String;
                    bool verbatim = false;
                    while (s[i] != '"') { if (s[i] == '@') verbatim = true; i++; }
                    i++;
                    while (i < s.Length)
                    {
                        if (verbatim && s[i] == '"' && At(s, i + 1) == '"') { i += 2; continue; }
                        if (!verbatim && s[i] == '\\') { i += 2; continue; }
                        if (s[i] == '"') { i++; break; }
                        if (!verbatim && s[i] == '\n') break;
                        i++;
                    }
                    if (i > s.Length) i = s.Length;
                }
                else if (c == '\'')
                {
                    category = TokenCategory.String;
                    i++;
                    while (i < s.Length && s[i] != '\'' && s[i] != '\n') i += s[i] == '\\' ? 2 : 1;
                    if (i < s.Length && s[i] == '\'') i++;
                    if (i > s.Length) i = s.Length;
                }
                else if (char.IsDigit(c) || (c == '.' && char.IsDigit(At(s, i + 1))))
                {
                    category = TokenCategory.Number;
                    i++;
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || (s[i] == '.' && char.IsDigit(At(s, i + 1))))) i++;
                }
                else if (char.IsLetter(c) || c == '_' || (c == '@' && (char.IsLetter(At(s, i + 1)) || At(s, i + 1) == '_')))
                {
                    i++;
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_')) i++;
                    category = c != '@' && Keywords.Contains(s.Substring(start, i - start)) ? TokenCategory.Keyword : TokenCategory.Identifier;
                }
                else
                {
                    category = TokenCategory.Operator;
                    i++;
                }
                string text = s.Substring(start, i - start);
                tokens.Add(new CategorizedToken(text, new SourceRange(PointAt(s, start), PointAt(s, i)), category));
            }
            return tokens;
        }

        private static char At(string s, int i) { return i < s.Length ? s[i] : '\0'; }

        private static bool LineIsBlankBefore(string s, int i)
        {
            for (int j = i - 1; j >= 0 && s[j] != '\n'; j--)
                if (!char.IsWhiteSpace(s[j])) return false;
            return true;
        }

        private static SourcePoint PointAt(string s, int index)
        {
            int line = 1, lineStart = 0;
            for (int j = 0; j < index; j++)
                if (s[j] == '\n') { line++; lineStart = j + 1; }
            return new SourcePoint(line, index - lineStart + 1);
        }
    }
}
