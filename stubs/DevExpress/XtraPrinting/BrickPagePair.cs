// Stands in for DevExpress.XtraPrinting.BrickPagePair (outside code that can't be had): a brick and the page it is on
namespace DevExpress.XtraPrinting
{
    public class BrickPagePair
    {
        private BrickPagePair(Brick brick, Page page) { Brick = brick; Page = page; }

        public static BrickPagePair Create(Brick brick, Page page) { return new BrickPagePair(brick, page); }

        public Brick Brick { get; }
        public Page Page { get; }
    }
}
