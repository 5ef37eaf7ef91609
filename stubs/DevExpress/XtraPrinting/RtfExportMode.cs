// Stands in for DevExpress.XtraPrinting.RtfExportMode (outside code that can't be had): how a document is exported to RTF.
namespace DevExpress.XtraPrinting
{
    public enum RtfExportMode
    {
        SingleFile,
        SingleFilePageByPage
    }
}
