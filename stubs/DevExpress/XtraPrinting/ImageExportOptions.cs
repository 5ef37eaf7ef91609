// Stands in for DevExpress.XtraPrinting.ImageExportOptions (outside code that can't be had): the options of an image export.
namespace DevExpress.XtraPrinting
{
    public class ImageExportOptions : ExportOptionsBase
    {
    }
}
