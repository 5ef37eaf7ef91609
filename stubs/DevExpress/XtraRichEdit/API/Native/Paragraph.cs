// Stands in for DevExpress.XtraRichEdit.API.Native.Paragraph (outside code that can't be had): a paragraph (one line of the text) of a document: its range and tab stops.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class Paragraph
    {
        private readonly Document document;

        internal Paragraph(Document document, int index, int start, int length)
        {
            this.document = document;
            Index = index;
            Range = new DocumentRange(start, length);
        }

        public int Index { get; }
        public DocumentRange Range { get; }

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
    }
}
