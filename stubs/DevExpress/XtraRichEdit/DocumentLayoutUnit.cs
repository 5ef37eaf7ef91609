// Stands in for DevExpress.XtraRichEdit.DocumentLayoutUnit (outside code that can't be had): the unit the layout is measured in.
namespace DevExpress.XtraRichEdit
{
    public enum DocumentLayoutUnit
    {
        Document,
        Twip,
        Pixel
    }
}
