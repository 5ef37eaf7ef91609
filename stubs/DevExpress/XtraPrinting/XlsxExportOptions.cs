// Stands in for DevExpress.XtraPrinting.XlsxExportOptions (outside code that can't be had): the options of an XLSX export.
namespace DevExpress.XtraPrinting
{
    public class XlsxExportOptions : ExportOptionsBase
    {
    }
}
