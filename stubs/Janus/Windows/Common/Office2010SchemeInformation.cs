// Stands in for Janus.Windows.Common.Office2010SchemeInformation: the lighter Office 2010 palette, shaded
// in 52 steps from white halfway to the scheme's base colour (or the custom colour, where one is given).
using System.Drawing;

namespace Janus.Windows.Common
{
    public static class Office2010SchemeInformation
    {
        public static Color[] GetSchemeColors(Office2007ColorScheme colorScheme, Color customColor)
        {
            Color baseColor = customColor.IsEmpty ? Office2007SchemeInformation.BaseColor(colorScheme) : customColor;
            int size = Office2007SchemeInformation.PaletteSize;
            Color[] colors = new Color[size];
            for (int i = 0; i < size; i++)
                colors[i] = Office2007SchemeInformation.Blend(Color.White, baseColor, 0.5f * i / (size - 1));
            return colors;
        }
    }
}
