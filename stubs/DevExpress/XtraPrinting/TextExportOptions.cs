// Stands in for DevExpress.XtraPrinting.TextExportOptions (outside code that can't be had): the options of a text export.
namespace DevExpress.XtraPrinting
{
    public class TextExportOptions : ExportOptionsBase
    {
        public System.Text.Encoding Encoding { get; set; } = System.Text.Encoding.UTF8;
        public bool QuoteStringsWithSeparators { get; set; } = true;
        public string Separator { get; set; } = "\t";
        public TextExportMode TextExportMode { get; set; }
    }
}
