/*
 * Builds a small, fixed-position, image-only toolbar ButtonAI that can be selected, with a hover
 * colour and a tooltip. When EventType is ToolbarMode, OnPaint draws a grey fill and border and a
 * centred icon. In designer mode, a selected button also gets a blue outline.
 */
using CustomAIControls;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using System;
using static Enumerators;
using System.Drawing;
using System.Security.Policy;
using Gallanex.AI.UI.helpers;
using System.Windows.Forms.VisualStyles;
using DevExpress.XtraEditors.Controls;
using System.Windows.Forms;

namespace CustomAIControls
{
    internal class ButtonToolbar : ButtonAI
    {
        public ButtonToolbar()
        {
            this.Cursor = Cursors.Hand;

            // Unlike ButtonButton and ButtonEvent, this button can be neither resized nor dragged,
            // only selected.
            Capabilities.CanResize = false;
            Capabilities.CanDrag = false;
            Capabilities.CanSelect = true;

            OriginalPrompt = "The user prompt that generated this button";
            ACTCodeSnippet = "// The TOOLBAR Script Here";
            ACTField = null;
            AIEnabled = false;
            EntityName = "CONTACT";

            ButtonName = "";
            EventName = "New Toolbar";
            EventType = AiDesignMode.ToolbarMode;

            ImageOptions.Image = ResourceLoader.GetBitmap("ToolbarMode_16x16");
            ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;

            LookAndFeel.UseDefaultLookAndFeel = false;
            LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat;
            // The text is emptied so only the icon shows.
            Text = "";
            ImageOptions.Image = ResourceLoader.GetBitmap("ToolbarMode_16x16");
            ImageOptions.Location = ImageLocation.MiddleLeft;

            Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            Appearance.TextOptions.VAlignment = VertAlignment.Center;
            ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;

            Padding = new System.Windows.Forms.Padding(0);
            // The minimum and maximum sizes keep the button between 24 and 32 pixels on each side,
            // and it starts at the minimum.
            MinimumSize = new System.Drawing.Size(24, 24);
            MaximumSize = new System.Drawing.Size(32, 32);
            Size = new System.Drawing.Size(24, 24);


            // The light blue hover colour only applies because UseBackColor is set on the next
            // line.
            this.AppearanceHovered.BackColor = Color.FromArgb(220, 240, 255);
            this.AppearanceHovered.Options.UseBackColor = true;

        
            this.ToolTip = "Run Toolbar Action";
        }

        /// <summary>
        /// Paints in layers: a grey background, then a 1-pixel grey border, then the icon at its
        /// natural size, and last the selection outline on top of the border.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
     
            if (EventType == AiDesignMode.ToolbarMode)
            {
                Graphics g = e.Graphics;

                using (Brush brush = new SolidBrush(Color.LightGray))
                {
                    g.FillRectangle(brush, ClientRectangle);
                }

                using (Pen borderPen = new Pen(Color.Gray, 1))
                {
                    // Width - 1 and Height - 1 are needed because a 1-pixel pen covers the given
                    // size plus one pixel, so the border stays inside the control.
                    g.DrawRectangle(borderPen, 0, 0, Width - 1, Height - 1);
                }

                var img = ImageOptions.Image;
                if (img != null)
                {
                    // Center the image within the control
                    int x = (Width - img.Width) / 2;
                    int y = (Height - img.Height) / 2;
                    g.DrawImage(img, x, y, img.Width, img.Height);
                }

            
                // The blue outline reuses the border's rectangle, so selection replaces the grey
                // edge instead of adding a second ring.
                if (ImpactDesignerMode && IsSelected)
                {
                    using (Pen highlightPen = new Pen(Color.FromArgb(0, 120, 215), 1)) // Blue border
                    {
                        g.DrawRectangle(highlightPen, 0, 0, Width - 1, Height - 1);
                    }
                }
            }

        }

    }
}
