// Stands in for the design-time helper of the Janus CalendarCombo: where its text baseline lies.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo.Design
{
    public static class DesignHelper
    {
        /// <summary>Distance from the top of the control to the baseline of its text (border plus font ascent).</summary>
        public static int GetBaseLineOffset(CalendarCombo calendar)
        {
            Font font = calendar.Font;
            int ascent = font.FontFamily.GetCellAscent(font.Style);
            int lineSpacing = font.FontFamily.GetLineSpacing(font.Style);
            return SystemInformation.Border3DSize.Height + 1 + (int)Math.Round(font.GetHeight() * ascent / lineSpacing);
        }
    }
}
