// Stands in for DevExpress.XtraPrinting.BrickGraphics (outside code that can't be had): draws bricks on the current page of a document
namespace DevExpress.XtraPrinting
{
    public class BrickGraphics
    {
        public BrickGraphics(Page page) { Page = page; }

        public Page Page { get; }

        /// <summary>Places the brick at the rectangle on the page.</summary>
        public Brick DrawBrick(Brick brick, System.Drawing.RectangleF rect)
        {
            brick.Rect = rect;
            Page.Bricks.Add(brick);
            return brick;
        }
    }
}
