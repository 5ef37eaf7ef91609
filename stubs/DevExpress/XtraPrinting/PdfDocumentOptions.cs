// Stands in for DevExpress.XtraPrinting.PdfDocumentOptions (outside code that can't be had): the document properties a PDF carries, kept as set.
namespace DevExpress.XtraPrinting
{
    public class PdfDocumentOptions
    {
        public string Application { get; set; }
        public string Author { get; set; }
        public string Keywords { get; set; }
        public string Subject { get; set; }
        public string Title { get; set; }
    }
}
