// Stands in for DevExpress.Office.DocumentUnit (outside code that can't be had): the unit a document's measures are in.
namespace DevExpress.Office
{
    public enum DocumentUnit
    {
        Document,
        Inch,
        Millimeter,
        Centimeter,
        Point
    }
}
