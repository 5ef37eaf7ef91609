// Stands in for DevExpress.XtraPrinting.MhtExportOptions (outside code that can't be had): the options of an MHT export.
namespace DevExpress.XtraPrinting
{
    public class MhtExportOptions : ExportOptionsBase
    {
        public string CharacterSet { get; set; } = "utf-8";
        public bool EmbedImagesInHTML { get; set; }
        public HtmlExportMode ExportMode { get; set; }
        public bool RemoveSecondarySymbols { get; set; }
        public string Title { get; set; } = "";
        public System.Drawing.Color PageBorderColor { get; set; } = System.Drawing.Color.Black;
        public int PageBorderWidth { get; set; } = 1;
    }
}
