// Stands in for DevExpress.XtraRichEdit.API.Native.SyntaxHighlightToken (outside code that can't be had):
// a run of text (start, length) and the colours it is shown in.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class SyntaxHighlightToken
    {
        public SyntaxHighlightToken(int start, int length, SyntaxHighlightProperties properties)
        {
            Start = start;
            Length = length;
            Properties = properties;
        }

        public int Start { get; }
        public int Length { get; }
        public int End => Start + Length;
        public SyntaxHighlightProperties Properties { get; }
    }
}
