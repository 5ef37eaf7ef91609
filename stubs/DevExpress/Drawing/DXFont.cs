// Stands in for DevExpress.Drawing.DXFont (outside code that can't be had): a font by family name and size,
// taken wherever a System.Drawing font is (a report's or control's Font).
namespace DevExpress.Drawing
{
    public sealed class DXFont
    {
        public DXFont(string familyName, float size) { FamilyName = familyName; Size = size; }

        public string FamilyName { get; private set; }
        public float Size { get; private set; }

        public static implicit operator System.Drawing.Font(DXFont font)
        {
            return font == null ? null : new System.Drawing.Font(font.FamilyName, font.Size);
        }
    }
}
