// Stands in for DevExpress.XtraPrinting.Native.DocumentBrickEnumerator (outside code that can't be had): walks the bricks of a document, page by page
namespace DevExpress.XtraPrinting.Native
{
    public class DocumentBrickEnumerator
    {
        private readonly Document document;
        private int page;
        private int brick = -1;

        public DocumentBrickEnumerator(Document document) { this.document = document; }

        public Brick Brick { get { return document.Pages[page].Bricks[brick]; } }
        public Page Page { get { return document.Pages[page]; } }

        public bool MoveNext()
        {
            brick++;
            while (page < document.Pages.Count && brick >= document.Pages[page].Bricks.Count) { page++; brick = 0; }
            return page < document.Pages.Count;
        }
    }
}
