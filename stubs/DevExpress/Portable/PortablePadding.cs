// Stands in for DevExpress.Portable.PortablePadding (outside code that can't be had): a padding (left, top, right, bottom).
namespace DevExpress.Portable
{
    public struct PortablePadding
    {
        public PortablePadding(int left, int top, int right, int bottom)
        {
            Left = left; Top = top; Right = right; Bottom = bottom;
        }

        public PortablePadding(int all) : this(all, all, all, all) { }

        public int Left { get; set; }
        public int Top { get; set; }
        public int Right { get; set; }
        public int Bottom { get; set; }
    }
}
