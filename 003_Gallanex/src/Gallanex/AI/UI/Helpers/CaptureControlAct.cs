/*
 * Captures the client area of a control or form as a bitmap by copying the matching screen pixels.
 * Anything drawn on screen over that area at capture time, such as an overlapping window, ends up
 * in the image.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Gallanex.AI.UI.helpers
{
    internal class CaptureControlAct
    {
        public static Bitmap CaptureControl(Control ctrl)
        {
            // The client rectangle is converted to screen coordinates. For example, a 300x200
            // client area at screen point (100,50) copies the pixels from (100,50) to (400,250).
            Rectangle bounds = ctrl.RectangleToScreen(ctrl.ClientRectangle);

            Bitmap bmp = new Bitmap(bounds.Width, bounds.Height);

            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.CopyFromScreen(
                    bounds.Location,
                    Point.Empty,
                    bounds.Size);
            }

            return bmp;
        }



        /// <summary>
        /// Does the same screen copy as CaptureControl, applied to a form's client area.
        /// </summary>
        public static Bitmap CaptureForm(Form form)
        {
            Rectangle bounds = form.RectangleToScreen(
                form.ClientRectangle);

            Bitmap bmp = new Bitmap(
                bounds.Width,
                bounds.Height);

            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.CopyFromScreen(
                    bounds.Location,
                    Point.Empty,
                    bounds.Size);
            }

            return bmp;
        }

    }
}
