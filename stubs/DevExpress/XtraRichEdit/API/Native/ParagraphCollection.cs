// Stands in for DevExpress.XtraRichEdit.API.Native.ParagraphCollection (outside code that can't be had): the paragraphs of a document, one per line of its text.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class ParagraphCollection : System.Collections.Generic.List<Paragraph>
    {
    }
}
