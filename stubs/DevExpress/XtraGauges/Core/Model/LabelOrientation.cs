// Stands in for DevExpress.XtraGauges.Core.Model.LabelOrientation (outside code that can't be had): how scale labels are turned.
namespace DevExpress.XtraGauges.Core.Model
{
    public enum LabelOrientation
    {
        Default,
        Radial,
        Tangent,
        LeftToRight,
        HorizontalUp,
        BottomToTop,
        TopToBottom
    }
}
