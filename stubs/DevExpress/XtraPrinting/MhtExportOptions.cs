// Stands in for DevExpress.XtraPrinting.MhtExportOptions (outside code that can't be had): the options of an MHT export.
namespace DevExpress.XtraPrinting
{
    public class MhtExportOptions : ExportOptionsBase
    {
    }
}
