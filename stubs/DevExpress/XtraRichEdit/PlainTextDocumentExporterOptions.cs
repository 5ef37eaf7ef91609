// Stands in for DevExpress.XtraRichEdit.PlainTextDocumentExporterOptions (outside code that can't be had): the plain-text export settings: the text's encoding (UTF-8 unless set).
namespace DevExpress.XtraRichEdit
{
    public class PlainTextDocumentExporterOptions
    {
        public System.Text.Encoding Encoding { get; set; } = System.Text.Encoding.UTF8;
    }
}
