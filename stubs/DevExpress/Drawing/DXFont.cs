// Stands in for DevExpress.Drawing.DXFont (outside code that can't be had): a font by family name and size,
// taken wherever a System.Drawing font is (a report's or control's Font).
namespace DevExpress.Drawing
{
    public sealed class DXFont
    {
        public DXFont(string familyName, float size) { FamilyName = familyName; Size = size; }

        /// <summary>A font of the family, size, style and unit (the additional properties, such as the GDI character set, are not kept).</summary>
        public DXFont(string familyName, float size, DXFontStyle style, DXGraphicsUnit unit, DXFontAdditionalProperty[] additionalProperties)
            : this(familyName, size) { Style = style; Unit = unit; }

        public DXFontStyle Style { get; private set; }
        public DXGraphicsUnit Unit { get; private set; } = DXGraphicsUnit.Point;

        public string FamilyName { get; private set; }
        public float Size { get; private set; }

        public static implicit operator System.Drawing.Font(DXFont font)
        {
            return font == null ? null : new System.Drawing.Font(font.FamilyName, font.Size, (System.Drawing.FontStyle)font.Style, (System.Drawing.GraphicsUnit)font.Unit);
        }
    }
}
