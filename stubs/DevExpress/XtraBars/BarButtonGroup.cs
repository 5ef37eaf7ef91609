// Stands in for DevExpress.XtraBars.BarButtonGroup (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarButtonGroup : BarItem
    {
        /// <summary>The items of the group, in order.</summary>
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
    }
}
