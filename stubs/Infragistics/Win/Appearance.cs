// Stand-in for Infragistics.Win.Appearance: keeps the image (and colours) set on an element.
namespace Infragistics.Win
{
    public class Appearance
    {
        public object Image { get; set; }
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Color ForeColor { get; set; }
        /// <summary>The font settings of the element.</summary>
        public FontData FontData { get; } = new FontData();
    }
}
