// Stands in for DevExpress.XtraRichEdit.ScrollbarOptions: whether a rich-edit control shows a scroll bar, as set.
namespace DevExpress.XtraRichEdit
{
    public class ScrollbarOptions
    {
        public RichEditScrollbarVisibility Visibility { get; set; }
    }
}
