// Stands in for DevExpress.XtraPrinting.XlsExportMode (outside code that can't be had): how a document is exported to XLS.
namespace DevExpress.XtraPrinting
{
    public enum XlsExportMode
    {
        SingleFile,
        SingleFilePageByPage,
        DifferentFiles
    }
}
