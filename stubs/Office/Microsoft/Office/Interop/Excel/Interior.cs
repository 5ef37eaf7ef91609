// Stands in for Microsoft.Office.Interop.Excel.Interior: the fill of a range's cells; keeps the colour set.
namespace Microsoft.Office.Interop.Excel
{
    public class Interior
    {
        /// <summary>The fill colour as Excel packs it (R + G*256 + B*65536).</summary>
        public object Color { get; set; }
    }
}
