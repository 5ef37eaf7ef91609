// Stands in for DevExpress.XtraRichEdit.API.Native.CharacterProperties (outside code that can't be had): the font of a run of text, kept as set.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class CharacterProperties
    {
        public string FontName { get; set; }
        public float? FontSize { get; set; }
        public System.Drawing.Color? ForeColor { get; set; }
        public bool? Bold { get; set; }
        public System.Drawing.Color? BackColor { get; set; }
    }
}
