// Stands in for DevExpress.XtraPrinting.BrickPagePairComparer (outside code that can't be had): orders bricks by their page in the document, then top to bottom, left to right
namespace DevExpress.XtraPrinting
{
    public class BrickPagePairComparer : System.Collections.Generic.IComparer<BrickPagePair>
    {
        private readonly System.Collections.Generic.IList<Page> pages;

        public BrickPagePairComparer(System.Collections.Generic.IList<Page> pages) { this.pages = pages; }

        public int Compare(BrickPagePair x, BrickPagePair y)
        {
            int c = pages.IndexOf(x.Page).CompareTo(pages.IndexOf(y.Page));
            if (c != 0) return c;
            c = x.Brick.Rect.Top.CompareTo(y.Brick.Rect.Top);
            return c != 0 ? c : x.Brick.Rect.Left.CompareTo(y.Brick.Rect.Left);
        }
    }
}
