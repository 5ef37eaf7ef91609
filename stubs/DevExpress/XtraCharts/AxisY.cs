// Stands in for DevExpress.XtraCharts.AxisY (outside code that can't be had): the value axis of an XY diagram.
namespace DevExpress.XtraCharts
{
    public class AxisY
    {
        public AxisRange Range { get; } = new AxisRange();

        /// <summary>The panes the axis shows in, as the designer writes them ("-1": the default pane).</summary>
        public string VisibleInPanesSerializable { get; set; }
    }
}
