// Stands in for DevExpress.XtraPrinting.RtfExportOptions (outside code that can't be had): the options of an RTF export.
namespace DevExpress.XtraPrinting
{
    public class RtfExportOptions : ExportOptionsBase
    {
        public RtfExportMode ExportMode { get; set; }
        public bool ExportWatermarks { get; set; } = true;
    }
}
