// Stands in for DevExpress.XtraPrinting.ImageSizeMode (outside code that can't be had): how an image fits its box.
namespace DevExpress.XtraPrinting
{
    public enum ImageSizeMode
    {
        Normal,
        StretchImage,
        AutoSize,
        CenterImage,
        ZoomImage,
        Squeeze,
        Cover,
        Tile
    }
}
