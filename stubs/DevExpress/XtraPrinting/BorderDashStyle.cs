// Stands in for DevExpress.XtraPrinting.BorderDashStyle (outside code that can't be had): how a border line is drawn.
namespace DevExpress.XtraPrinting
{
    public enum BorderDashStyle
    {
        Solid,
        Dash,
        Dot,
        DashDot,
        DashDotDot,
        Double
    }
}
