// Stands in for DevExpress.XtraRichEdit.AutoCorrectOptions (outside code that can't be had): the typing corrections, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class AutoCorrectOptions
    {
        public bool DetectUrls { get; set; } = true;
        public bool ReplaceTextAsYouType { get; set; } = true;
    }
}
