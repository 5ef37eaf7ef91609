// Stands in for DevExpress.XtraRichEdit.PrintPreviewFormKind (outside code that can't be had): which print
// preview window a rich-edit control opens.
namespace DevExpress.XtraRichEdit
{
    public enum PrintPreviewFormKind
    {
        Default
    }
}
