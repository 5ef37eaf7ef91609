// Stands in for DevExpress.XtraCharts.ScaleType (outside code that can't be had): how a series' arguments are scaled.
namespace DevExpress.XtraCharts
{
    public enum ScaleType { Qualitative, Numerical, DateTime, Auto }
}
