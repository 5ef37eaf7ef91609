// Stands in for DevExpress.XtraReports.UserDesigner.ToolboxType (outside code that can't be had): which tools a designer tool bar holds.
namespace DevExpress.XtraReports.UserDesigner
{
    public enum ToolboxType
    {
        Standard
    }
}
