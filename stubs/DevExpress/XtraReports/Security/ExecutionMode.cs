// Stands in for DevExpress.XtraReports.Security.ExecutionMode (outside code that can't be had): how far report scripts may run.
namespace DevExpress.XtraReports.Security
{
    public enum ExecutionMode
    {
        Deny,
        Unrestricted,
        Custom
    }
}
