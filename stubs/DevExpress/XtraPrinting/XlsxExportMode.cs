// Stands in for DevExpress.XtraPrinting.XlsxExportMode (outside code that can't be had): how a document is exported to XLSX.
namespace DevExpress.XtraPrinting
{
    public enum XlsxExportMode
    {
        SingleFile,
        SingleFilePageByPage,
        DifferentFiles
    }
}
