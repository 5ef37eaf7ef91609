// Stands in for DevExpress.XtraPrinting.ImageExportOptions (outside code that can't be had): the options of an image export.
namespace DevExpress.XtraPrinting
{
    public class ImageExportOptions : ExportOptionsBase
    {
        public ImageExportMode ExportMode { get; set; }
        public int Resolution { get; set; } = 96;
        public System.Drawing.Imaging.ImageFormat Format { get; set; } = System.Drawing.Imaging.ImageFormat.Png;
    }
}
