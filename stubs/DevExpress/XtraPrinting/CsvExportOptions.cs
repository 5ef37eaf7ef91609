// Stands in for DevExpress.XtraPrinting.CsvExportOptions (outside code that can't be had): the options of a CSV export.
namespace DevExpress.XtraPrinting
{
    public class CsvExportOptions : ExportOptionsBase
    {
        public System.Text.Encoding Encoding { get; set; } = System.Text.Encoding.UTF8;
        public bool QuoteStringsWithSeparators { get; set; } = true;
        public string Separator { get; set; } = ",";
        public TextExportMode TextExportMode { get; set; }
    }
}
