// Stands in for DevExpress.XtraPrinting.XlsExportOptions (outside code that can't be had): the options of an XLS export.
namespace DevExpress.XtraPrinting
{
    public class XlsExportOptions : ExportOptionsBase
    {
        public XlsExportMode ExportMode { get; set; }
        public bool Suppress256ColumnsWarning { get; set; }
        public bool Suppress65536RowsWarning { get; set; }
        public bool ExportHyperlinks { get; set; } = true;
        public string SheetName { get; set; } = "Sheet";
        public bool ShowGridLines { get; set; }
        public TextExportMode TextExportMode { get; set; }
    }
}
