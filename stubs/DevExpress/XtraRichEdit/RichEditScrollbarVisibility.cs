// Stands in for DevExpress.XtraRichEdit.RichEditScrollbarVisibility: when a rich-edit scroll bar shows.
namespace DevExpress.XtraRichEdit
{
    public enum RichEditScrollbarVisibility
    {
        Auto,
        Visible,
        Hidden
    }
}
