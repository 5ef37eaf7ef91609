// Stands in for DevExpress.XtraPrinting.CsvExportOptions (outside code that can't be had): the options of a CSV export.
namespace DevExpress.XtraPrinting
{
    public class CsvExportOptions : ExportOptionsBase
    {
    }
}
