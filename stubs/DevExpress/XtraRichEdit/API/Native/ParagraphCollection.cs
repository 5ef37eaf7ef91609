// Stands in for DevExpress.XtraRichEdit.API.Native.ParagraphCollection (outside code that can't be had): the paragraphs of a document, one per line of its text.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class ParagraphCollection : System.Collections.Generic.List<Paragraph>
    {
        /// <summary>The paragraph that holds the position (the last one for the document's end and beyond), or null.</summary>
        public Paragraph Get(DocumentPosition position)
        {
            foreach (Paragraph paragraph in this)
            {
                DocumentRange range = paragraph.Range;
                if (position.Offset >= range.Start.Offset && position.Offset < range.End.Offset) return paragraph;
            }
            return Count > 0 && position.Offset >= this[Count - 1].Range.End.Offset ? this[Count - 1] : null;
        }
    }
}
