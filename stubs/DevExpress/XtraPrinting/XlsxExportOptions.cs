// Stands in for DevExpress.XtraPrinting.XlsxExportOptions (outside code that can't be had): the options of an XLSX export.
namespace DevExpress.XtraPrinting
{
    public class XlsxExportOptions : ExportOptionsBase
    {
        public XlsxExportMode ExportMode { get; set; }
        public bool ExportHyperlinks { get; set; } = true;
        public string SheetName { get; set; } = "Sheet";
        public bool ShowGridLines { get; set; }
        public TextExportMode TextExportMode { get; set; }
    }
}
