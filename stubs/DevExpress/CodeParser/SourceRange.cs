// Stands in for DevExpress.CodeParser.SourceRange (outside code that can't be had): a run of source text, from Start up to End.
namespace DevExpress.CodeParser
{
    public struct SourceRange
    {
        public SourceRange(SourcePoint start, SourcePoint end) { Start = start; End = end; }

        public SourcePoint Start { get; }
        public SourcePoint End { get; }
    }
}
