// Stands in for DevExpress.XtraReports.UI.SummaryRunning (outside code that can't be had): over which rows a report summary runs.
namespace DevExpress.XtraReports.UI
{
    public enum SummaryRunning
    {
        None,
        Group,
        Page,
        Report
    }
}
