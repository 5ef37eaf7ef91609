// Stands in for DevExpress.XtraCharts.XYDiagram (outside code that can't be had): a diagram with an X and a Y axis.
namespace DevExpress.XtraCharts
{
    public class XYDiagram : Diagram
    {
        public AxisX AxisX { get; } = new AxisX();
        public AxisY AxisY { get; } = new AxisY();
    }
}
