// Stands in for TXTextControl.PageMargins (outside code that can't be had): the margins of a document's pages
// (in hundredths of an inch), given as left, top, right, bottom.
namespace TXTextControl
{
    public class PageMargins
    {
        public PageMargins() { }

        public PageMargins(double left, double top, double right, double bottom)
        {
            Left = left;
            Top = top;
            Right = right;
            Bottom = bottom;
        }

        public double Left { get; set; }
        public double Top { get; set; }
        public double Right { get; set; }
        public double Bottom { get; set; }
    }
}
