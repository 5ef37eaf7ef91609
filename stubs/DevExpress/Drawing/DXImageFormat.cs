// Stands in for DevExpress.Drawing.DXImageFormat (outside code that can't be had): an image file
// format, converted from and to the System.Drawing one it names.
namespace DevExpress.Drawing
{
    public sealed class DXImageFormat
    {
        private readonly System.Drawing.Imaging.ImageFormat format;

        private DXImageFormat(System.Drawing.Imaging.ImageFormat format) { this.format = format; }

        public static DXImageFormat Bmp { get { return new DXImageFormat(System.Drawing.Imaging.ImageFormat.Bmp); } }
        public static DXImageFormat Emf { get { return new DXImageFormat(System.Drawing.Imaging.ImageFormat.Emf); } }
        public static DXImageFormat Gif { get { return new DXImageFormat(System.Drawing.Imaging.ImageFormat.Gif); } }
        public static DXImageFormat Jpeg { get { return new DXImageFormat(System.Drawing.Imaging.ImageFormat.Jpeg); } }
        public static DXImageFormat Png { get { return new DXImageFormat(System.Drawing.Imaging.ImageFormat.Png); } }
        public static DXImageFormat Tiff { get { return new DXImageFormat(System.Drawing.Imaging.ImageFormat.Tiff); } }
        public static DXImageFormat Wmf { get { return new DXImageFormat(System.Drawing.Imaging.ImageFormat.Wmf); } }

        public static explicit operator DXImageFormat(System.Drawing.Imaging.ImageFormat format)
        {
            return format == null ? null : new DXImageFormat(format);
        }

        public static implicit operator System.Drawing.Imaging.ImageFormat(DXImageFormat format)
        {
            return format == null ? null : format.format;
        }

        public override bool Equals(object obj)
        {
            DXImageFormat other = obj as DXImageFormat;
            return other != null && other.format.Guid == format.Guid;
        }

        public override int GetHashCode() { return format.Guid.GetHashCode(); }

        public override string ToString() { return format.ToString(); }
    }
}
