// Stands in for DevExpress.XtraPrinting.BookmarkNode (outside code that can't be had): an entry of a document map: a caption and the brick and page it leads to
namespace DevExpress.XtraPrinting
{
    public class BookmarkNode
    {
        public BookmarkNode(string text, Brick brick, Page page) { Text = text; Brick = brick; Page = page; }

        public string Text { get; }
        public Brick Brick { get; }
        public Page Page { get; }
    }
}
