// Stands in for DevExpress.XtraReports.UserDesigner.ReportState (outside code that can't be had): whether a designed report changed.
namespace DevExpress.XtraReports.UserDesigner
{
    public enum ReportState
    {
        None,
        Opening,
        Opened,
        Changed,
        Saved
    }
}
