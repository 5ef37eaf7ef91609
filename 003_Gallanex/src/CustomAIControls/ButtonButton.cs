/*
 * Builds a resizable, draggable and selectable ButtonAI in button mode. The constructor fills in
 * placeholder prompt and script text, a CONTACT entity, a design-mode icon and a light, XP-themed
 * appearance.
 */
using DevExpress.XtraEditors;
using System.Windows.Forms;
using static Enumerators;
using DevExpress.XtraEditors.Controls;
using Gallanex.AI.UI.helpers;

namespace CustomAIControls
{
    internal class ButtonButton : ButtonAI
    {
        public ButtonButton()
        {
            // All three capabilities are on here, unlike ButtonEvent (no resizing) and
            // ButtonToolbar (no resizing or dragging).
            Capabilities.CanResize = true;
            Capabilities.CanDrag = true;
            Capabilities.CanSelect = true;

            OriginalPrompt = "The user prompt that generated this button";
            ACTCodeSnippet = "// The BUTTON Script Here";
            ACTField = null;
            AIEnabled = false;
            EntityName = "CONTACT";

            ButtonName = "New Button";
            EventName = "";
            // ButtonMode is also the fallback ButtonHelpers.CreateButtonFromType uses for unlisted
            // modes.
            EventType = AiDesignMode.ButtonMode;

            ImageOptions.Image = ResourceLoader.GetBitmap("DesignMode_24x24");
            ImageOptions.Location = ImageLocation.MiddleCenter;
  
            // The default look and feel is switched off so this control's own XP-theme setting
            // takes effect instead of the shared skin.
            LookAndFeel.UseDefaultLookAndFeel = false;
            LookAndFeel.UseWindowsXPTheme = true;
 
            Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
            // 117x40 is only the starting size, since this button can be resized.
            Size = new System.Drawing.Size(117, 40);
        }

    }
}
