// Stands in for Janus.Windows.TimeLine.OwnerDrawnArea (outside code that can't be had): the areas of the timeline a handler may draw.
namespace Janus.Windows.TimeLine
{
    public enum OwnerDrawnArea
    {
        ItemsRegion,
        ItemsBarFormatStyle
    }
}
