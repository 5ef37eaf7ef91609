// Stand-in for DevComponents.DotNetBar.ElementStyle: keeps the style values that forms set.
namespace DevComponents.DotNetBar
{
    public class ElementStyle
    {
        public eColorSchemePart BackColor2SchemePart { get; set; }
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Font Font { get; set; }
        /// <summary>The second colour of the background gradient (from BackColor, at BackColorGradientAngle).</summary>
        public System.Drawing.Color BackColor2 { get; set; }
        public System.Drawing.Color BorderBottomColor { get; set; }
        public System.Drawing.Color BorderColor { get; set; }
        public System.Drawing.Color BorderTopColor { get; set; }
        public int BackColorGradientAngle { get; set; }
        public eColorSchemePart BackColorSchemePart { get; set; }
        public eStyleBorderType BorderBottom { get; set; }
        public int BorderBottomWidth { get; set; }
        public eColorSchemePart BorderColorSchemePart { get; set; }
        public eStyleBorderType BorderLeft { get; set; }
        public int BorderLeftWidth { get; set; }
        public eStyleBorderType BorderRight { get; set; }
        public int BorderRightWidth { get; set; }
        public eStyleBorderType BorderTop { get; set; }
        public int BorderTopWidth { get; set; }
        public int CornerDiameter { get; set; }
        public eCornerType CornerType { get; set; }
        public eCornerType CornerTypeBottomLeft { get; set; }
        public eCornerType CornerTypeBottomRight { get; set; }
        public eCornerType CornerTypeTopLeft { get; set; }
        public eCornerType CornerTypeTopRight { get; set; }
        public eStyleTextAlignment TextAlignment { get; set; }
        public eColorSchemePart TextColorSchemePart { get; set; }
        public eStyleTextAlignment TextLineAlignment { get; set; }
    }
}
