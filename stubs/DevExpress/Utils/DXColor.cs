// Stands in for DevExpress.Utils.DXColor (outside code that can't be had): the named colours, as System.Drawing colours.
namespace DevExpress.Utils
{
    public static class DXColor
    {
        public static System.Drawing.Color Black => System.Drawing.Color.Black;
        public static System.Drawing.Color Blue => System.Drawing.Color.Blue;
        public static System.Drawing.Color Brown => System.Drawing.Color.Brown;
        public static System.Drawing.Color Gray => System.Drawing.Color.Gray;
        public static System.Drawing.Color Green => System.Drawing.Color.Green;
        public static System.Drawing.Color Red => System.Drawing.Color.Red;
    }
}
