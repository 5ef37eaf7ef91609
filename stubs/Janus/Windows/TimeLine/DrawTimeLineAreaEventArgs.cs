// Stands in for Janus.Windows.TimeLine.DrawTimeLineAreaEventArgs: an owner-drawn area of a time line being
// painted: the item, its bounds, the graphics and brush to draw with; Handled stops the default drawing.
namespace Janus.Windows.TimeLine
{
    public class DrawTimeLineAreaEventArgs : System.EventArgs
    {
        public DrawTimeLineAreaEventArgs() { }

        public DrawTimeLineAreaEventArgs(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, TimeLineItem item, OwnerDrawnArea area, System.Drawing.Color backColor, System.Drawing.Brush foreBrush)
        {
            Graphics = graphics;
            Bounds = bounds;
            Item = item;
            OwnerDrawnArea = area;
            BackColor = backColor;
            ForeBrush = foreBrush;
        }

        public System.Drawing.Graphics Graphics { get; private set; }
        public System.Drawing.Rectangle Bounds { get; private set; }
        public TimeLineItem Item { get; private set; }
        public OwnerDrawnArea OwnerDrawnArea { get; private set; }
        public System.Drawing.Brush ForeBrush { get; private set; }
        public bool Handled { get; set; }

        /// <summary>The colour the area's background is painted with.</summary>
        public System.Drawing.Color BackColor { get; private set; }

        /// <summary>Paints the area's background.</summary>
        public void PaintBackground()
        {
            using (System.Drawing.SolidBrush brush = new System.Drawing.SolidBrush(BackColor))
                Graphics.FillRectangle(brush, Bounds);
        }
    }
}
