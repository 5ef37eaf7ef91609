// Stands in for Janus.Windows.Common.Office2007SchemeInformation: the colour palette of an Office 2007
// scheme, shaded in 52 steps from the scheme's base colour (or the custom colour, where one is given)
// to white.
using System.Drawing;

namespace Janus.Windows.Common
{
    public static class Office2007SchemeInformation
    {
        internal const int PaletteSize = 52;

        public static Color[] GetSchemeColors(Office2007ColorScheme colorScheme, Color customColor)
        {
            Color baseColor = customColor.IsEmpty ? BaseColor(colorScheme) : customColor;
            Color[] colors = new Color[PaletteSize];
            for (int i = 0; i < PaletteSize; i++)
                colors[i] = Blend(baseColor, Color.White, i / (float)(PaletteSize - 1));
            return colors;
        }

        internal static Color BaseColor(Office2007ColorScheme colorScheme)
        {
            switch (colorScheme)
            {
                case Office2007ColorScheme.Black:
                    return Color.FromArgb(64, 64, 64);
                case Office2007ColorScheme.Silver:
                    return Color.FromArgb(140, 150, 165);
                default:
                    return Color.FromArgb(80, 120, 180);
            }
        }

        /// <summary>The colour a share t of the way from a to b.</summary>
        internal static Color Blend(Color a, Color b, float t)
        {
            return Color.FromArgb((int)(a.R + (b.R - a.R) * t), (int)(a.G + (b.G - a.G) * t), (int)(a.B + (b.B - a.B) * t));
        }
    }
}
