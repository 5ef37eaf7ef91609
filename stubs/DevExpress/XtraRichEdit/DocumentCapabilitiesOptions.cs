// Stands in for DevExpress.XtraRichEdit.DocumentCapabilitiesOptions (outside code that can't be had): which rich-edit features are allowed, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class DocumentCapabilitiesOptions
    {
        public DocumentCapability Bookmarks { get; set; }
        public DocumentCapability CharacterStyle { get; set; }
        public DocumentCapability HeadersFooters { get; set; }
        public DocumentCapability Hyperlinks { get; set; }
        public DocumentCapability InlinePictures { get; set; }
        public NumberingOptions Numbering { get; } = new NumberingOptions();
        public DocumentCapability ParagraphFormatting { get; set; }
        public DocumentCapability ParagraphStyle { get; set; }
        public DocumentCapability Paragraphs { get; set; }
        public DocumentCapability Sections { get; set; }
        public DocumentCapability Tables { get; set; }
        public DocumentCapability TableStyle { get; set; }
    }
}
