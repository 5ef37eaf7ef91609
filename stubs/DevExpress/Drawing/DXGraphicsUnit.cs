// Stands in for DevExpress.Drawing.DXGraphicsUnit (outside code that can't be had): the unit of a font's size (the
// values of System.Drawing.GraphicsUnit).
namespace DevExpress.Drawing
{
    public enum DXGraphicsUnit
    {
        World = 0,
        Display = 1,
        Pixel = 2,
        Point = 3,
        Inch = 4,
        Document = 5,
        Millimeter = 6
    }
}
