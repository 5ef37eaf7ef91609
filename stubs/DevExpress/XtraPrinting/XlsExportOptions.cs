// Stands in for DevExpress.XtraPrinting.XlsExportOptions (outside code that can't be had): the options of an XLS export.
namespace DevExpress.XtraPrinting
{
    public class XlsExportOptions : ExportOptionsBase
    {
    }
}
