// Stands in for DevExpress.XtraPrinting.Brick (outside code that can't be had): a drawn element of a document page
namespace DevExpress.XtraPrinting
{
    public class Brick
    {
        public System.Drawing.RectangleF Rect { get; set; }
        public System.Drawing.Color BackColor { get; set; }
    }
}
