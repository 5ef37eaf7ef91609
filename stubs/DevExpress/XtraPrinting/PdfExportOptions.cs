// Stands in for DevExpress.XtraPrinting.PdfExportOptions (outside code that can't be had): the options of a PDF export.
namespace DevExpress.XtraPrinting
{
    public class PdfExportOptions : ExportOptionsBase
    {
    }
}
