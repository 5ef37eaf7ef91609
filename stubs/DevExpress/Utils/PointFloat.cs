// Stands in for DevExpress.Utils.PointFloat (outside code that can't be had): a point with float coordinates.
namespace DevExpress.Utils
{
    public class PointFloat
    {
        public PointFloat(float x, float y) { X = x; Y = y; }
        public float X { get; set; }
        public float Y { get; set; }
    }
}
