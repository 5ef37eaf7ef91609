// Stands in for DevExpress.XtraRichEdit.FieldsHighlightMode (outside code that can't be had): when fields are highlighted.
namespace DevExpress.XtraRichEdit
{
    public enum FieldsHighlightMode
    {
        Auto,
        Never,
        Always
    }
}
