// Stands in for DevExpress.XtraPrinting.ExportOptionsBase (outside code that can't be had): the options of one export format.
namespace DevExpress.XtraPrinting
{
    public class ExportOptionsBase
    {
    }
}
