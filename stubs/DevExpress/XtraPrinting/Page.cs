// Stands in for DevExpress.XtraPrinting.Page (outside code that can't be had): a page of a document and the bricks drawn on it
namespace DevExpress.XtraPrinting
{
    public class Page
    {
        public System.Collections.Generic.List<Brick> Bricks { get; } = new System.Collections.Generic.List<Brick>();
    }
}
