// Stands in for DevExpress.Drawing.DXMargins (outside code that can't be had): page margins in hundredths of an
// inch, taken wherever System.Drawing.Printing margins are (a report's Margins; fractions are rounded).
namespace DevExpress.Drawing
{
    public sealed class DXMargins
    {
        public DXMargins(float left, float right, float top, float bottom)
        {
            Left = left;
            Right = right;
            Top = top;
            Bottom = bottom;
        }

        public float Left { get; private set; }
        public float Right { get; private set; }
        public float Top { get; private set; }
        public float Bottom { get; private set; }

        public static implicit operator System.Drawing.Printing.Margins(DXMargins margins)
        {
            if (margins == null) return null;
            return new System.Drawing.Printing.Margins((int)System.Math.Round(margins.Left), (int)System.Math.Round(margins.Right),
                (int)System.Math.Round(margins.Top), (int)System.Math.Round(margins.Bottom));
        }
    }
}
