// Stands in for DevExpress.XtraCharts.DateTimeMeasurementUnit (outside code that can't be had): the unit date arguments are grouped by.
namespace DevExpress.XtraCharts
{
    public enum DateTimeMeasurementUnit { Millisecond, Second, Minute, Hour, Day, Week, Month, Quarter, Year }
}
