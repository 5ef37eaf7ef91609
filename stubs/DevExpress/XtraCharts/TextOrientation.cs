// Stands in for DevExpress.XtraCharts.TextOrientation (outside code that can't be had): how the text of a series label runs.
namespace DevExpress.XtraCharts
{
    public enum TextOrientation { Horizontal, TopToBottom, BottomToTop }
}
