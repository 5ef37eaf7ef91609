// Stands in for DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent (outside code that can't be had): a circular gauge's scale: its arc, range, value and tick marks, kept as set.
namespace DevExpress.XtraGauges.Win.Gauges.Circular
{
    public class ArcScaleComponent : System.ComponentModel.ISupportInitialize
    {
        public string Name { get; set; }
        public DevExpress.XtraGauges.Core.Base.PointF2D Center { get; set; }
        public float StartAngle { get; set; }
        public float EndAngle { get; set; }
        public float MinValue { get; set; }
        public float MaxValue { get; set; } = 100f;
        public float Value { get; set; }
        public int MinorTickCount { get; set; }
        public float RadiusX { get; set; }
        public float RadiusY { get; set; }
        public DevExpress.XtraGauges.Core.Model.ScaleTickmark MajorTickmark { get; } = new DevExpress.XtraGauges.Core.Model.ScaleTickmark();
        public DevExpress.XtraGauges.Core.Model.ScaleTickmark MinorTickmark { get; } = new DevExpress.XtraGauges.Core.Model.ScaleTickmark();
        public void BeginInit() { }
        public void EndInit() { }
    }
}
