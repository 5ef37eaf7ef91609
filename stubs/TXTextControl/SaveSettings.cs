// Stands in for TXTextControl.SaveSettings (outside code that can't be had): options of saving a document (page
// size and margins, style sheet, PDF passwords and permissions), and the file and format the save wrote.
namespace TXTextControl
{
    public class SaveSettings
    {
        public CssSaveMode CssSaveMode { get; set; }
        public string CssFileName { get; set; } = "";
        public PageMargins PageMargins { get; set; }
        public System.Drawing.Size PageSize { get; set; }
        public string UserPassword { get; set; } = "";
        public string MasterPassword { get; set; } = "";
        public DocumentAccessPermissions DocumentAccessPermissions { get; set; } = DocumentAccessPermissions.AllowAll;
        public string SavedFile { get; set; } = "";
        public StreamType SavedStreamType { get; set; }
    }
}
