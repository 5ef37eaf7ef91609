// Stands in for DevExpress.CodeParser.SourcePoint (outside code that can't be had): a place in source text (line and offset, both from 1).
namespace DevExpress.CodeParser
{
    public struct SourcePoint
    {
        public SourcePoint(int line, int offset) { Line = line; Offset = offset; }

        public int Line { get; }
        public int Offset { get; }
    }
}
