// Stands in for DevExpress.Drawing.DXFontAdditionalProperty (outside code that can't be had): a named extra setting
// of a font (such as its GDI character set).
namespace DevExpress.Drawing
{
    public class DXFontAdditionalProperty
    {
        public DXFontAdditionalProperty(string name, object value) { Name = name; Value = value; }

        public string Name { get; }
        public object Value { get; }
    }
}
