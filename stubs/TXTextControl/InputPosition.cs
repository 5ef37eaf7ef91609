// Stands in for TXTextControl.InputPosition (outside code that can't be had): a place in the text, given as a
// character position (0 is the start) or as page, line (both from 1) and column (from 0).
namespace TXTextControl
{
    public class InputPosition
    {
        public InputPosition(int textPosition) { TextPosition = textPosition; }

        public InputPosition(int page, int line, int column)
        {
            Page = page;
            Line = line;
            Column = column;
            TextPosition = -1;
        }

        public int Page { get; } = 1;
        public int Line { get; } = 1;
        public int Column { get; }
        /// <summary>The character position, or -1 where the place is given by line and column.</summary>
        public int TextPosition { get; internal set; }
    }
}
