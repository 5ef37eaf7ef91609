// Stands in for DevExpress.XtraRichEdit.API.Native.CharacterStyle (outside code that can't be had): a named character style, kept as set.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class CharacterStyle
    {
        public string Name { get; set; }
        public System.Drawing.Color ForeColor { get; set; }
    }
}
