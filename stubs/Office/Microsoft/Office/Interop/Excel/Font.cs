// Stands in for Microsoft.Office.Interop.Excel.Font: the font of a range's cells; keeps what is set.
namespace Microsoft.Office.Interop.Excel
{
    public class Font
    {
        /// <summary>The text colour as Excel packs it (R + G*256 + B*65536).</summary>
        public object Color { get; set; }
        public object Bold { get; set; } = false;
        public object Italic { get; set; } = false;
        public object Strikethrough { get; set; } = false;
        public object Underline { get; set; } = false;
        public object Name { get; set; } = "Calibri";
        public object Size { get; set; } = 11.0;
        public object FontStyle { get; set; } = "Regular";
        public object Superscript { get; set; } = false;
        public object Subscript { get; set; } = false;
        public object OutlineFont { get; set; } = false;
        public object Shadow { get; set; } = false;
        public object ColorIndex { get; set; }
    }
}
