// Stands in for DevExpress.CodeParser.CategorizedToken (outside code that can't be had): a token with its category (keyword, string, comment, ...).
namespace DevExpress.CodeParser
{
    public class CategorizedToken : Token
    {
        public CategorizedToken(string value, SourceRange range, TokenCategory category) : base(value, range) { Category = category; }

        public TokenCategory Category { get; }
    }
}
