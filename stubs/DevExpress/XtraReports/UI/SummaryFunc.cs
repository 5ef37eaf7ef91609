// Stands in for DevExpress.XtraReports.UI.SummaryFunc (outside code that can't be had): the function a report summary computes.
namespace DevExpress.XtraReports.UI
{
    public enum SummaryFunc
    {
        Avg,
        Count,
        Sum,
        Max,
        Min,
        Median,
        Percentage,
        RecordNumber,
        RunningSum,
        DCount,
        DAvg,
        DSum,
        StdDev,
        StdDevP,
        Var,
        VarP,
        Custom
    }
}
