// Stands in for DevExpress.XtraPrinting.HtmlExportMode (outside code that can't be had): how a document is exported to HTML or MHT.
namespace DevExpress.XtraPrinting
{
    public enum HtmlExportMode
    {
        SingleFile,
        SingleFilePageByPage,
        DifferentFiles
    }
}
