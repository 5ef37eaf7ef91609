// Stands in for DevExpress.XtraPrinting.ImageExportMode (outside code that can't be had): how a document is exported to images.
namespace DevExpress.XtraPrinting
{
    public enum ImageExportMode
    {
        SingleFile,
        SingleFilePageByPage,
        DifferentFiles
    }
}
