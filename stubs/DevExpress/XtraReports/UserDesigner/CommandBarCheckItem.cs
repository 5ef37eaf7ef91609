// Stands in for DevExpress.XtraReports.UserDesigner.CommandBarCheckItem (outside code that can't be had): a designer check item giving one command when checked, another when not.
namespace DevExpress.XtraReports.UserDesigner
{
    public class CommandBarCheckItem : DevExpress.XtraBars.BarCheckItem
    {
        public bool Checked { get; set; }
        public ReportCommand CheckedCommand { get; set; }
        public ReportCommand UncheckedCommand { get; set; }
    }
}
