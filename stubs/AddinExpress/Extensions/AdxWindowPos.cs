// Stands in for the framework's screen position record (outside code that can't be had): left, top, width and height in screen pixels.
namespace AddinExpress.Extensions
{
    public struct AdxWindowPos
    {
        public int x;
        public int y;
        public int cx;
        public int cy;

        public override string ToString()
        {
            return string.Format("x={0} y={1} cx={2} cy={3}", x, y, cx, cy);
        }
    }
}
