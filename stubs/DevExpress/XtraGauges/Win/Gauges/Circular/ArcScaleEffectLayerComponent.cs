// Stands in for DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent (outside code that can't be had): a circular gauge's effect layer, kept as set.
namespace DevExpress.XtraGauges.Win.Gauges.Circular
{
    public class ArcScaleEffectLayerComponent : System.ComponentModel.ISupportInitialize
    {
        public string Name { get; set; }
        public ArcScaleComponent ArcScale { get; set; }
        public DevExpress.XtraGauges.Core.Base.PointF2D ScaleCenterPos { get; set; }
        public DevExpress.XtraGauges.Core.Drawing.OpacityShader Shader { get; set; }
        public DevExpress.XtraGauges.Core.Model.EffectLayerShapeType ShapeType { get; set; }
        public System.Drawing.SizeF Size { get; set; }
        public int ZOrder { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
