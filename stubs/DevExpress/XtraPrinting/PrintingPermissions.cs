// Stands in for DevExpress.XtraPrinting.PrintingPermissions (outside code that can't be had): how a PDF may be printed.
namespace DevExpress.XtraPrinting
{
    public enum PrintingPermissions
    {
        None,
        LowResolution,
        HighResolution
    }
}
