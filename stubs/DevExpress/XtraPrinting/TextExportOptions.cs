// Stands in for DevExpress.XtraPrinting.TextExportOptions (outside code that can't be had): the options of a text export.
namespace DevExpress.XtraPrinting
{
    public class TextExportOptions : ExportOptionsBase
    {
    }
}
