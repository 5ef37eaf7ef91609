// Stands in for DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent (outside code that can't be had): a circular gauge's needle, kept as set.
namespace DevExpress.XtraGauges.Win.Gauges.Circular
{
    public class ArcScaleNeedleComponent : System.ComponentModel.ISupportInitialize
    {
        public string Name { get; set; }
        public ArcScaleComponent ArcScale { get; set; }
        public float StartOffset { get; set; }
        public float EndOffset { get; set; }
        public DevExpress.XtraGauges.Core.Model.NeedleShapeType ShapeType { get; set; }
        public int ZOrder { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
