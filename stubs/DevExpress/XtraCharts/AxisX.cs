// Stands in for DevExpress.XtraCharts.AxisX (outside code that can't be had): the argument axis of an XY diagram and
// how it groups date arguments.
namespace DevExpress.XtraCharts
{
    public class AxisX
    {
        public DateTimeScaleMode DateTimeScaleMode { get; set; } = DateTimeScaleMode.AutomaticAverage;
        public DateTimeMeasurementUnit DateTimeMeasureUnit { get; set; } = DateTimeMeasurementUnit.Day;
        public AxisRange Range { get; } = new AxisRange();
        /// <summary>The date unit the grid lines fall on.</summary>
        public DateTimeMeasurementUnit DateTimeGridAlignment { get; set; } = DateTimeMeasurementUnit.Day;

        /// <summary>The panes the axis shows in, as the designer writes them ("-1": the default pane).</summary>
        public string VisibleInPanesSerializable { get; set; }
    }
}
