// Stands in for DevExpress.XtraPrinting.TextBrick (outside code that can't be had): a text element of a document page
namespace DevExpress.XtraPrinting
{
    public class TextBrick : Brick
    {
        public string Text { get; set; }
    }
}
