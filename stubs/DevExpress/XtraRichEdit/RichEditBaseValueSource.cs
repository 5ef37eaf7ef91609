// Stands in for DevExpress.XtraRichEdit.RichEditBaseValueSource (outside code that can't be had): where a
// rich-edit control takes a default (its font) from.
namespace DevExpress.XtraRichEdit
{
    public enum RichEditBaseValueSource
    {
        Auto,
        Document,
        Control
    }
}
