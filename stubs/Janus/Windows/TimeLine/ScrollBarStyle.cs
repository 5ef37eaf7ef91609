// Stands in for the scroll bar colours of a Janus time line (TimeLine.ScrollBarStyle): kept as set.
namespace Janus.Windows.TimeLine
{
    public class ScrollBarStyle
    {
        public System.Drawing.Color ControlColor { get; set; } = System.Drawing.SystemColors.Control;
        public System.Drawing.Color ControlTextColor { get; set; } = System.Drawing.SystemColors.ControlText;
        public System.Drawing.Color ScrollBarColor { get; set; } = System.Drawing.SystemColors.ScrollBar;
    }
}
