// Stands in for DevExpress.Drawing.DXFontStyle (outside code that can't be had): a font's style (the values of
// System.Drawing.FontStyle).
namespace DevExpress.Drawing
{
    [System.Flags]
    public enum DXFontStyle
    {
        Regular = 0,
        Bold = 1,
        Italic = 2,
        Underline = 4,
        Strikeout = 8
    }
}
