// Stands in for DevExpress.XtraRichEdit.RichEditDocumentExportOptions (outside code that can't be had): the export settings by format.
namespace DevExpress.XtraRichEdit
{
    public class RichEditDocumentExportOptions
    {
        public PlainTextDocumentExporterOptions PlainText { get; } = new PlainTextDocumentExporterOptions();
    }
}
