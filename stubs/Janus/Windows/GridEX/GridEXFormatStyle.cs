// Stands in for Janus.Windows.GridEX.GridEXFormatStyle (outside code that can't be had): the colours
// and font of a grid area, kept as set.
namespace Janus.Windows.GridEX
{
    public class GridEXFormatStyle
    {
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Color ForeColor { get; set; }
        public System.Drawing.Color BackColorGradient { get; set; }
        public Appearance Appearance { get; set; }
    }
}
