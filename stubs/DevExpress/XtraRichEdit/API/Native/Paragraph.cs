// Stands in for DevExpress.XtraRichEdit.API.Native.Paragraph (outside code that can't be had): a paragraph (one line of the text) of a document: its range (read from the current text, with its line break) and tab stops.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class Paragraph
    {
        private readonly Document document;

        internal Paragraph(Document document, int index)
        {
            this.document = document;
            Index = index;
        }

        public int Index { get; }

        /// <summary>The paragraph's characters in the document's current text, with its line break.</summary>
        public DocumentRange Range
        {
            get
            {
                var ranges = document.ParagraphRanges();
                return Index < ranges.Count ? ranges[Index] : ranges[ranges.Count - 1];
            }
        }

        /// <summary>A copy of the paragraph's tab stops (or an empty list when clear is true) to change and hand back to EndUpdateTabs.</summary>
        public TabInfoCollection BeginUpdateTabs(bool clear)
        {
            var tabs = new TabInfoCollection();
            if (!clear) tabs.AddRange(document.GetTabs(Index));
            return tabs;
        }

        /// <summary>Sets the paragraph's tab stops.</summary>
        public void EndUpdateTabs(TabInfoCollection tabs)
        {
            document.SetTabs(Index, tabs);
        }

        /// <summary>Two paragraphs are the same when they are the same paragraph of the same document.</summary>
        public override bool Equals(object obj)
        {
            var other = obj as Paragraph;
            return !ReferenceEquals(other, null) && other.document == document && other.Index == Index;
        }

        public override int GetHashCode() { return Index; }

        public static bool operator ==(Paragraph a, Paragraph b) { return ReferenceEquals(a, null) ? ReferenceEquals(b, null) : a.Equals(b); }
        public static bool operator !=(Paragraph a, Paragraph b) { return !(a == b); }
    }
}
