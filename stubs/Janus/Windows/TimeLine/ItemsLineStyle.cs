// Stands in for Janus.Windows.TimeLine.ItemsLineStyle (outside code that can't be had): how the items of a row are drawn.
namespace Janus.Windows.TimeLine
{
    public enum ItemsLineStyle
    {
        None,
        Flat,
        Raised,
        Solid,
        LightningStraightLine,
        MultiRow
    }
}
