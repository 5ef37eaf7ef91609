// Stands in for DevExpress.XtraBars.BarItemPaintStyle (outside code that can't be had): how a bar item shows
// its caption and image.
namespace DevExpress.XtraBars
{
    public enum BarItemPaintStyle
    {
        Standard,
        CaptionInMenu
    }
}
