// Stands in for Janus.Windows.UI.FormatStyle: the font settings of a command in one state, kept as set.
namespace Janus.Windows.UI
{
    public class FormatStyle
    {
        public TriState FontBold { get; set; }
        public TriState FontItalic { get; set; }
        public TriState FontUnderline { get; set; }
        public TriState FontStrikeout { get; set; }

        public System.Drawing.Font Font { get; set; }
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Color ForeColor { get; set; }

        public System.Drawing.Color BackColorGradient { get; set; }
        public float FontSize { get; set; }
        public string FontName { get; set; }
        public BackgroundGradientMode BackgroundGradientMode { get; set; }

        /// <summary>The opacity of the background (0 opaque as set, 255 transparent).</summary>
        public int Alpha { get; set; }
    }
}
