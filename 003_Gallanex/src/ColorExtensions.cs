/*
 * Color helpers for brightening. Lighten adds a fraction of 255 to each RGB channel of a Color and
 * clamps the result. AdjustBitmapBrightness draws a bitmap onto a new one through a color matrix
 * whose last row adds the same offset to R, G and B.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;

public static class ColorExtensions
{
    public static Color Lighten(this Color color, double amount)
    {
        // With amount 0.2, a channel of 200 becomes 200 + 51 = 251, while 230 would become 281 and
        // Clamp cuts it to 255. Alpha passes through unchanged.
        int r = Clamp((int)(color.R + 255 * amount));
        int g = Clamp((int)(color.G + 255 * amount));
        int b = Clamp((int)(color.B + 255 * amount));

        return Color.FromArgb(color.A, r, g, b);
    }

    // Adjusts bitmap brightness
    public static Bitmap AdjustBitmapBrightness(this Bitmap source, float amount)
    {
        var dest = new Bitmap(source.Width, source.Height);

        float brightness = amount; // e.g. 0.1f for lighter, -0.1f for darker

        // The fifth row is the translation row. GDI+ works on channel values from 0 to 1, so a
        // brightness of 0.1f adds about 25 to each of R, G and B, and alpha is untouched.
        ColorMatrix matrix = new ColorMatrix(new float[][]
        {
            new float[] {1, 0, 0, 0, 0},
            new float[] {0, 1, 0, 0, 0},
            new float[] {0, 0, 1, 0, 0},
            new float[] {0, 0, 0, 1, 0},
            new float[] {brightness, brightness, brightness, 0, 1}
        });

        ImageAttributes attrs = new ImageAttributes();
        attrs.SetColorMatrix(matrix);

        using (Graphics g = Graphics.FromImage(dest))
        {
            g.DrawImage(source,
                new Rectangle(0, 0, dest.Width, dest.Height),
                0, 0, source.Width, source.Height,
                GraphicsUnit.Pixel,
                attrs);
        }
        attrs.Dispose();

        return dest;
    }

    internal static int Clamp(int value) => Math.Max(0, Math.Min(255, value));
}
