// Stands in for DevExpress.XtraCharts.AxisX (outside code that can't be had): the argument axis of an XY diagram and
// how it groups date arguments.
namespace DevExpress.XtraCharts
{
    public class AxisX
    {
        public DateTimeScaleMode DateTimeScaleMode { get; set; } = DateTimeScaleMode.AutomaticAverage;
        public DateTimeMeasurementUnit DateTimeMeasureUnit { get; set; } = DateTimeMeasurementUnit.Day;
    }
}
