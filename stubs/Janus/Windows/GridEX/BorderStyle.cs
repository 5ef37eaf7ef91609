// Stands in for Janus.Windows.GridEX.BorderStyle: the border of a grid. A struct with the named
// values rather than an enum, and convertible to WinForms' BorderStyle, because the design library
// (085, namespace Janus.Windows.GridEX.Design) names WinForms' BorderStyle unqualified, which this
// type's name now takes there.
namespace Janus.Windows.GridEX
{
    public struct BorderStyle
    {
        private readonly int value;

        private BorderStyle(int value)
        {
            this.value = value;
        }

        public static readonly BorderStyle None = new BorderStyle(0);
        public static readonly BorderStyle Flat = new BorderStyle(1);
        public static readonly BorderStyle Sunken = new BorderStyle(2);
        /// <summary>A single line (as Flat).</summary>
        public static readonly BorderStyle FixedSingle = new BorderStyle(1);

        public static implicit operator System.Windows.Forms.BorderStyle(BorderStyle style)
        {
            switch (style.value)
            {
                case 0: return System.Windows.Forms.BorderStyle.None;
                case 1: return System.Windows.Forms.BorderStyle.FixedSingle;
                default: return System.Windows.Forms.BorderStyle.Fixed3D;
            }
        }

        /// <summary>A style from its number, as designers write it (CType(1, BorderStyle)): 0 None, 1 Flat, 2 Sunken.</summary>
        public static explicit operator BorderStyle(int value)
        {
            return new BorderStyle(value);
        }

        public override string ToString()
        {
            return value == 0 ? "None" : value == 1 ? "Flat" : "Sunken";
        }
    }
}
