// Stands in for DevExpress.XtraPrinting.Document (outside code that can't be had): a report's printed document (its pages).
namespace DevExpress.XtraPrinting
{
    public class Document
    {
        public System.Collections.Generic.List<Page> Pages { get; } = new System.Collections.Generic.List<Page>();

        /// <summary>The document map.</summary>
        public System.Collections.Generic.List<BookmarkNode> BookmarkNodes { get; } = new System.Collections.Generic.List<BookmarkNode>();
    }
}
