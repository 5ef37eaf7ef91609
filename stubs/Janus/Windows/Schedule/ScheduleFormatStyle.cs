// Stands in for Janus.Windows.Schedule.ScheduleFormatStyle (outside code that can't be had): the colours
// and font of an area or of the appointments a format condition matches, kept as set.
namespace Janus.Windows.Schedule
{
    public class ScheduleFormatStyle
    {
        public System.Drawing.Color BackColor { get; set; } = System.Drawing.Color.Empty;
        public System.Drawing.Color BackColorGradient { get; set; } = System.Drawing.Color.Empty;
        public BackgroundGradientMode BackgroundGradientMode { get; set; }
        public System.Drawing.Color ForeColor { get; set; } = System.Drawing.Color.Empty;
        public System.Drawing.Font Font { get; set; }
        public TriState FontBold { get; set; }
        public TriState FontItalic { get; set; }
        public TriState FontUnderline { get; set; }
        public TriState FontStrikeout { get; set; }

        /// <summary>Where the gradient's two colours meet (0 to 1).</summary>
        public float Blend { get; set; }
    }
}
