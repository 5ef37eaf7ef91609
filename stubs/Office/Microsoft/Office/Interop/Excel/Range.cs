// Stands in for Microsoft.Office.Interop.Excel.Range (outside code that can't be had): a block of
// cells of a worksheet, the type that the project's declarations name.
namespace Microsoft.Office.Interop.Excel
{
    public class Range
    {
        public object Value { get; set; }

        private Interior interior;
        private Font font;
        private Borders borders;

        /// <summary>The cells' fill.</summary>
        public Interior Interior { get { return interior ?? (interior = new Interior()); } }

        /// <summary>The cells' font.</summary>
        public Font Font { get { return font ?? (font = new Font()); } }

        /// <summary>The cells' edge lines.</summary>
        public Borders Borders { get { return borders ?? (borders = new Borders()); } }
    }
}
