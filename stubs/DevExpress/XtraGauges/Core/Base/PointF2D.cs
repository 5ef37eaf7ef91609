// Stands in for DevExpress.XtraGauges.Core.Base.PointF2D (outside code that can't be had): a point of a gauge drawing.
namespace DevExpress.XtraGauges.Core.Base
{
    public struct PointF2D
    {
        public PointF2D(float x, float y) { X = x; Y = y; }
        public float X { get; set; }
        public float Y { get; set; }
    }
}
