// Stands in for DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent (outside code that can't be had): a circular gauge's background, kept as set.
namespace DevExpress.XtraGauges.Win.Gauges.Circular
{
    public class ArcScaleBackgroundLayerComponent : System.ComponentModel.ISupportInitialize
    {
        public string Name { get; set; }
        public ArcScaleComponent ArcScale { get; set; }
        public DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType ShapeType { get; set; }
        public int ZOrder { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
