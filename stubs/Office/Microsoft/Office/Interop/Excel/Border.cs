// Stands in for Microsoft.Office.Interop.Excel.Border: one edge line of a range's cells; keeps what is set.
namespace Microsoft.Office.Interop.Excel
{
    public class Border
    {
        /// <summary>The line colour as Excel packs it (R + G*256 + B*65536).</summary>
        public object Color { get; set; }
        public object Weight { get; set; } = XlBorderWeight.xlThin;
        public object LineStyle { get; set; } = XlLineStyle.xlLineStyleNone;
    }
}
