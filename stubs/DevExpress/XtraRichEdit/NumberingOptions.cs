// Stands in for DevExpress.XtraRichEdit.NumberingOptions (outside code that can't be had): which list kinds are allowed, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class NumberingOptions
    {
        public DocumentCapability Bulleted { get; set; }
        public DocumentCapability MultiLevel { get; set; }
        public DocumentCapability Simple { get; set; }
    }
}
