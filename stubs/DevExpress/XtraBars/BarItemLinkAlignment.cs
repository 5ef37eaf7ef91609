// Stands in for DevExpress.XtraBars.BarItemLinkAlignment (outside code that can't be had): the side of a bar an item sits on
namespace DevExpress.XtraBars
{
    public enum BarItemLinkAlignment
    {
        Default,
        Left,
        Right
    }
}
