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

        public BackgroundGradientMode BackgroundGradientMode { get; set; }
        public System.Drawing.Font Font { get; set; }
        public TriState FontBold { get; set; }
        public TriState FontItalic { get; set; }
        public TriState FontStrikeout { get; set; }
        public TriState FontUnderline { get; set; }
        public string FontName { get; set; }
        public float FontSize { get; set; }
        public int Alpha { get; set; }
        public float Blend { get; set; }
        public float BlendGradient { get; set; }
        public string Key { get; set; }
        public TextAlignment TextAlignment { get; set; }

        public GridEXFormatStyle() { }

        /// <summary>A copy of another style.</summary>
        public GridEXFormatStyle(GridEXFormatStyle style)
        {
            if (style == null) return;
            BackColor = style.BackColor; ForeColor = style.ForeColor; BackColorGradient = style.BackColorGradient;
            Appearance = style.Appearance; BackgroundGradientMode = style.BackgroundGradientMode; Font = style.Font;
            FontBold = style.FontBold; FontItalic = style.FontItalic; FontStrikeout = style.FontStrikeout; FontUnderline = style.FontUnderline;
            FontName = style.FontName; FontSize = style.FontSize; Alpha = style.Alpha; Blend = style.Blend; BlendGradient = style.BlendGradient;
            Key = style.Key; TextAlignment = style.TextAlignment;
        }
    }
}
