// Stands in for Janus.Windows.TimeLine.TimeLineFormatStyle: colours and font styles of a time line's items or
// areas; the time line paints item bars with the back and fore colours.
namespace Janus.Windows.TimeLine
{
    public class TimeLineFormatStyle
    {
        public System.Drawing.Color BackColor { get; set; } = System.Drawing.Color.Empty;
        public System.Drawing.Color BackColorGradient { get; set; } = System.Drawing.Color.Empty;
        public System.Drawing.Color ForeColor { get; set; } = System.Drawing.Color.Empty;
        public BackgroundGradientMode BackgroundGradientMode { get; set; }
        public TriState FontBold { get; set; }
        public TriState FontItalic { get; set; }
        public TriState FontStrikeout { get; set; }
        public TriState FontUnderline { get; set; }
    }
}
