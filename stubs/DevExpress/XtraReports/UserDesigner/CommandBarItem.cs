// Stands in for DevExpress.XtraReports.UserDesigner.CommandBarItem (outside code that can't be had): a designer command's bar item.
namespace DevExpress.XtraReports.UserDesigner
{
    public class CommandBarItem : DevExpress.XtraBars.BarButtonItem
    {
        public ReportCommand Command { get; set; }
    }
}
