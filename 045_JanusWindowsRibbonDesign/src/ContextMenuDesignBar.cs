/*
 * A small control that draws a tab-shaped caption in Office 2007 or 2010 scheme colors. The
 * constructor maps the ribbon's color-scheme value to the Common library's matching enum. It then
 * fetches that scheme's palette for the chosen visual style and keeps six entries taken from fixed
 * positions. OnPaint fills the control with the strip color and then draws the caption tab: a
 * gradient fill, three nested rounded outlines, faint shadow lines and the centered text.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using Janus.Windows.Common;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    class ContextMenuDesignBar : Control
    {
        System.ComponentModel.IContainer components;

        Color TabStrip;
        Color SelectedTabBackground;
        Color SelectedTabBackgroundGradient;
        Color TabBorder;
        Color BorderLight;
        Color Border;

        public ContextMenuDesignBar(string text, VisualStyle visualStyle, Office2007ColorScheme colorScheme, Color customColor)
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();

            InitializeComponent();

            this.Text = text;
            Color[] colors;

            // If colorScheme is none of the four cases listed, this stays at the Common enum's
            // default value.
            Janus.Windows.Common.Office2007ColorScheme commonColorScheme = default(Janus.Windows.Common.Office2007ColorScheme);
            switch (colorScheme)
            {
                case Office2007ColorScheme.Default:
                    commonColorScheme = Janus.Windows.Common.Office2007ColorScheme.Default;
                    break;
                case Office2007ColorScheme.Black:
                    commonColorScheme = Janus.Windows.Common.Office2007ColorScheme.Black;
                    break;
                case Office2007ColorScheme.Silver:
                    commonColorScheme = Janus.Windows.Common.Office2007ColorScheme.Silver;
                    break;
                case Office2007ColorScheme.Blue:
                    commonColorScheme = Janus.Windows.Common.Office2007ColorScheme.Blue;
                    break;
            }

            // Every visual style other than Office2010 uses the Office 2007 palette.
            if (visualStyle == VisualStyle.Office2010)
            {
                colors = Janus.Windows.Common.Office2010SchemeInformation.GetSchemeColors(commonColorScheme, customColor);
            }
            else
            {
                colors = Janus.Windows.Common.Office2007SchemeInformation.GetSchemeColors(commonColorScheme, customColor);
            }
   

            // These are fixed positions in the palette array, so the array must hold at least 52
            // entries or an IndexOutOfRangeException is thrown.
            TabStrip = colors[12];
            SelectedTabBackground = colors[50];
            SelectedTabBackgroundGradient = colors[51];
            TabBorder = colors[13];
            BorderLight = colors[18];
            Border = colors[17];
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (Brush backBrush = new SolidBrush(TabStrip))
            {
                e.Graphics.FillRectangle(backBrush, this.ClientRectangle);
            }
            DrawSelectedBackground(e.Graphics);
        }

        private void DrawSelectedBackground(Graphics g)
        {
            // Anti-aliasing applies to the curved outlines only. The caller's mode is restored
            // before the text is drawn.
            SmoothingMode oldMode = g.SmoothingMode;

            g.SmoothingMode = SmoothingMode.AntiAlias;

            // Worked example: text measuring 60.4 pixels is cut to 60, plus 10 pixels of padding,
            // giving a tab rectangle of (5,0,70,Height).
            int width = (int)g.MeasureString(Text, Font).Width + 10;
            Rectangle selFillRect = new Rectangle(5, 0, width, Height);
            // One extra pixel pushes the bottom outline line, drawn at Bottom - 1, below the
            // client area, so the tab appears open at its bottom.
            selFillRect.Height += 1;

            Rectangle selRect = selFillRect;
            // Worked example: for (5,0,70,H+1), Inflate gives (6,1,68,H-1), and the next line
            // brings the height back to H.
            selRect.Inflate(-1, -1);
            selRect.Height += 1;

            // A control with no height has nothing to fill, and a gradient brush cannot be built
            // on an empty rectangle.
            if (selRect.Height <= 0 || selRect.Width <= 0)
            {
                return;
            }

            using (Brush selFillBrush = new LinearGradientBrush(selRect,
                                                                SelectedTabBackground,
                                                                SelectedTabBackgroundGradient,
                                                                LinearGradientMode.ForwardDiagonal))
            {
                g.FillRectangle(selFillBrush, selRect);
            }

            // Draw the light border
            using (Pen tabBorderPen = new Pen(TabBorder))
            {
                // Each arc is a quarter of a 6 by 6 ellipse. Starting at -180 draws the top-left
                // corner and starting at -90 draws the top-right; the lines join them into a
                // rounded top.
                g.DrawArc(tabBorderPen, selFillRect.X, selFillRect.Y, 6, 6, -180, 90);
                g.DrawLine(tabBorderPen, selFillRect.X + 2, selFillRect.Y, selFillRect.Right - 3, selFillRect.Y);
                g.DrawArc(tabBorderPen, selFillRect.Right - 7, selFillRect.Y, 6, 6, -90, 90);
                g.DrawLine(tabBorderPen, selFillRect.Right - 1, selFillRect.Y + 2, selFillRect.Right - 1, selFillRect.Bottom - 1);
                g.DrawLine(tabBorderPen, selFillRect.X, selFillRect.Bottom - 1, selFillRect.X, selFillRect.Y + 2);
            }

            // Draw the second border
            using (Pen tabBorderPen3 = new Pen(Color.FromArgb(120, BorderLight)))
            {
                // The inner outline sits one pixel inside the first, drawn in BorderLight at alpha
                // 120.
                selFillRect.Inflate(-1, -1);

                g.DrawArc(tabBorderPen3, selFillRect.X, selFillRect.Y, 6, 6, -180, 90);
                g.DrawArc(tabBorderPen3, selFillRect.Right - 7, selFillRect.Y, 6, 6, -90, 90);
                g.DrawLine(tabBorderPen3, selFillRect.X, selFillRect.Y + 2, selFillRect.X, selFillRect.Bottom);
                g.DrawLine(tabBorderPen3, selFillRect.Right - 1, selFillRect.Y + 2, selFillRect.Right - 1, selFillRect.Bottom);
                // Short diagonal strokes join the inner side lines to the bottom corners.
                g.DrawLine(tabBorderPen3, selFillRect.X, selFillRect.Bottom - 1, selFillRect.X - 1, selFillRect.Bottom);
                g.DrawLine(tabBorderPen3, selFillRect.Right - 1, selFillRect.Bottom - 1, selFillRect.Right, selFillRect.Bottom);
            }

            // Draw the glossy highlight
            using (Pen glossyPen = new Pen(Color.FromArgb(80, Color.White)))
            {
                // The first glossy line reuses the inner rectangle's top edge, before that
                // rectangle is shrunk again below.
                g.DrawLine(glossyPen, selFillRect.X + 2, selFillRect.Y, selFillRect.Right - 3, selFillRect.Y);

                {
                    // A further one-pixel inset, with the height grown back by one, places the
                    // glossy sides and corners inside the inner outline.
                    selFillRect.Inflate(-1, -1);
                    selFillRect.Height += 1;
                    g.DrawLine(glossyPen, selFillRect.X, selFillRect.Y + 1, selFillRect.X, selFillRect.Bottom);
                    g.DrawLine(glossyPen, selFillRect.Right - 1, selFillRect.Y + 1, selFillRect.Right - 1, selFillRect.Bottom);
                    g.DrawArc(glossyPen, selFillRect.X, selFillRect.Y, 6, 6, -180, 90);
                    g.DrawArc(glossyPen, selFillRect.Right - 7, selFillRect.Y, 6, 6, -90, 90);
                }
            }

            // The shadow lines are placed from Bounds, the control's rectangle in its parent's
            // coordinates, moved one pixel left. The same rectangle also sets the vertical extent
            // of the gradient brushes.
            selFillRect = this.Bounds;
            selFillRect.X -= 1;


            // The very low alpha values, from 5 to 60, keep these shadow strokes faint.
            Color color = Border;
            using (Brush otherBrush = new LinearGradientBrush(selFillRect,
                    Color.FromArgb(10, color), Color.FromArgb(20, color), LinearGradientMode.Vertical))
            using (Pen otherPen = new Pen(otherBrush))
            {
                g.DrawLine(otherPen, selFillRect.X, selFillRect.Y + 2, selFillRect.X, selFillRect.Bottom - 1);
                g.DrawLine(otherPen, selFillRect.Right + 2, selFillRect.Y + 4, selFillRect.Right + 2, selFillRect.Bottom - 1);
            }

            using (Brush otherBrush = new LinearGradientBrush(selFillRect,
                    Color.FromArgb(5, color), Color.FromArgb(15, color), LinearGradientMode.Vertical))
            using (Pen otherPen = new Pen(otherBrush))
            {
                g.DrawLine(otherPen, selFillRect.X - 1, selFillRect.Y + 3, selFillRect.X - 1, selFillRect.Bottom - 1);
                g.DrawArc(otherPen, selFillRect.X, selFillRect.Y, 6, 6, -180, 90);
                // This shift changes the rectangle used for the next brush and for the right-hand
                // lines drawn after it.
                selFillRect.X += 1;
            }

            using (Brush otherBrush = new LinearGradientBrush(selFillRect,
                    Color.FromArgb(50, color), Color.FromArgb(60, color), LinearGradientMode.Vertical))
            using (Pen otherPen = new Pen(otherBrush))
            {
                g.DrawLine(otherPen, selFillRect.Right, selFillRect.Y + 2, selFillRect.Right, selFillRect.Bottom - 1);
                g.DrawArc(otherPen, selFillRect.Right - 7, selFillRect.Y, 6, 6, -90, 90);
            }

            // The smoothing mode is restored before the text, so the caption is drawn in the
            // caller's mode.
            g.SmoothingMode = oldMode;

            // The tab rectangle is rebuilt because selFillRect was reused and changed by the
            // border steps above.
            selFillRect = new Rectangle(5, 0, width, Height);
            StringFormat sf = new StringFormat();
            sf.LineAlignment = StringAlignment.Center;
            sf.Alignment = StringAlignment.Center;
            // The caption is always drawn in black, whatever the color scheme.
            g.DrawString(Text, Font, Brushes.Black, selFillRect, sf);
            sf.Dispose();
        }

        protected override void Dispose(bool disposing)
        {
            // The components container is disposed only on an explicit dispose, not during
            // finalization.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }

        #endregion
    }
}
