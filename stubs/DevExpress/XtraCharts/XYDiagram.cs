// Stands in for DevExpress.XtraCharts.XYDiagram (outside code that can't be had): a diagram with an X and a Y axis.
namespace DevExpress.XtraCharts
{
    public class XYDiagram : Diagram, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }

        public AxisX AxisX { get; } = new AxisX();
        public AxisY AxisY { get; } = new AxisY();
    }
}
