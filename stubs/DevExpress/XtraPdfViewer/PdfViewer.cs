// Stands in for DevExpress.XtraPdfViewer.PdfViewer (outside code that can't be had): a plain PDF viewer
// control that keeps the document it is given (its file name or stream); it draws no pages.
namespace DevExpress.XtraPdfViewer
{
    public class PdfViewer : System.Windows.Forms.Control
    {
        /// <summary>The file last loaded, or null.</summary>
        public string DocumentFilePath { get; private set; }

        public void LoadDocument(string path)
        {
            DocumentFilePath = path;
        }

        public void CloseDocument()
        {
            DocumentFilePath = null;
        }
    }
}
