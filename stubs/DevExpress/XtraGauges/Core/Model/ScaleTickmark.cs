// Stands in for DevExpress.XtraGauges.Core.Model.ScaleTickmark (outside code that can't be had): a scale's tick marks, kept as set.
namespace DevExpress.XtraGauges.Core.Model
{
    public class ScaleTickmark
    {
        public string FormatString { get; set; } = "{0}";
        public TickmarkShapeType ShapeType { get; set; }
        public float TextOffset { get; set; }
        public LabelOrientation TextOrientation { get; set; }
    }
}
