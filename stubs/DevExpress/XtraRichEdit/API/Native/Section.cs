// Stands in for DevExpress.XtraRichEdit.API.Native.Section (outside code that can't be had): a section of a document: its line numbering and page.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class Section
    {
        public SectionLineNumbering LineNumbering { get; } = new SectionLineNumbering();
        public SectionPage Page { get; } = new SectionPage();
    }
}
