// Stands in for DevExpress.XtraPrinting.PaddingInfo (outside code that can't be had): the inner margins of a report control (in hundredths of an inch at 100 dpi).
namespace DevExpress.XtraPrinting
{
    public class PaddingInfo
    {
        public PaddingInfo(int left, int right, int top, int bottom, float dpi) { Left = left; Right = right; Top = top; Bottom = bottom; Dpi = dpi; }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
        public float Dpi { get; set; }
    }
}
