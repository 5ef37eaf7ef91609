// Stands in for DevExpress.XtraPrinting.HtmlExportOptions (outside code that can't be had): the options of an HTML export.
namespace DevExpress.XtraPrinting
{
    public class HtmlExportOptions : ExportOptionsBase
    {
    }
}
