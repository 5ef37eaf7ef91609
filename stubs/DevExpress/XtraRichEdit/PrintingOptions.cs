// Stands in for DevExpress.XtraRichEdit.PrintingOptions (outside code that can't be had): a rich-edit
// control's printing settings, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class PrintingOptions
    {
        public PrintPreviewFormKind PrintPreviewFormKind { get; set; }
    }
}
