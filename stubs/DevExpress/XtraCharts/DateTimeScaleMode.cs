// Stands in for DevExpress.XtraCharts.DateTimeScaleMode (outside code that can't be had): whether the axis picks its date unit or keeps the one set.
namespace DevExpress.XtraCharts
{
    public enum DateTimeScaleMode { Manual, AutomaticAverage, AutomaticIntegral }
}
