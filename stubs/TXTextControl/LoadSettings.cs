// Stands in for TXTextControl.LoadSettings (outside code that can't be had): options of loading a document, and what
// the load found (the file and its format, the page size and margins the document keeps).
namespace TXTextControl
{
    public class LoadSettings
    {
        public string LoadedFile { get; set; } = "";
        public StreamType LoadedStreamType { get; set; }
        public PageMargins PageMargins { get; set; } = new PageMargins(100, 100, 100, 100);
        public System.Drawing.Size PageSize { get; set; } = new System.Drawing.Size(850, 1100);
        public string CssFileName { get; set; } = "";
    }
}
