// Stands in for DevExpress.XtraRichEdit.RichEditViewType (outside code that can't be had): the rich-edit view kinds.
namespace DevExpress.XtraRichEdit
{
    public enum RichEditViewType
    {
        PrintLayout,
        Draft,
        Simple,
        ReadingLayout
    }
}
