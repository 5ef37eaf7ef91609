// Stands in for DevExpress.CodeParser.Token (outside code that can't be had): a token of parsed source text: its text and range.
namespace DevExpress.CodeParser
{
    public class Token
    {
        public Token(string value, SourceRange range) { Value = value; Range = range; }

        public string Value { get; }
        public SourceRange Range { get; }
    }
}
