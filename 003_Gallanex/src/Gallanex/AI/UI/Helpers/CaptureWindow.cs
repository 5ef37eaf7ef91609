/*
 * Renders a form's client area into a bitmap through the Win32 PrintWindow call. Instead of
 * copying screen pixels, it asks the window to paint itself into the bitmap's device context, and
 * it sizes the bitmap from GetClientRect.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Gallanex.AI.UI.helpers
{
    public static class CaptureWindow
    {
        [DllImport("user32.dll")]
        private static extern bool PrintWindow(
            IntPtr hwnd,
            IntPtr hdcBlt,
            int nFlags);

        [DllImport("user32.dll")]
        private static extern bool GetClientRect(
            IntPtr hWnd,
            out RECT lpRect);

        [DllImport("user32.dll")]
        private static extern bool ClientToScreen(
            IntPtr hWnd,
            ref POINT lpPoint);

        /// <summary>
        /// The field order matches the Win32 RECT layout of four 32-bit integers, which
        /// GetClientRect fills through its out parameter.
        /// </summary>
        private struct RECT
        {
            public int Left;
            public int Top;
            public int Right;
            public int Bottom;
        }

        private struct POINT
        {
            public int X;
            public int Y;
        }

        public static Bitmap CaptureFormClient(Form form)
        {
            GetClientRect(form.Handle, out RECT r);

            // Client coordinates are measured from the client area's top-left corner, so an
            // 800x600 client area gives width 800 and height 600.
            int width = r.Right - r.Left;
            int height = r.Bottom - r.Top;

            Bitmap bmp = new Bitmap(width, height);

            using (Graphics g = Graphics.FromImage(bmp))
            {
                IntPtr hdc = g.GetHdc();

                PrintWindow(
                    form.Handle,
                    hdc,
                    1);

                // The device context must be released before the Graphics object is disposed,
                // which the using block does right after this call.
                g.ReleaseHdc(hdc);
            }

            return bmp;
        }
    }
}
