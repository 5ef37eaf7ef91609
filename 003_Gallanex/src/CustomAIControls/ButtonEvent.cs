/*
 * Builds a ButtonAI in event mode that can be dragged and selected but not resized. The
 * constructor fills in placeholder prompt and script text, a CONTACT entity, a flat look with a
 * simple border, and an event icon.
 */
using DevExpress.XtraEditors;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using Gallanex.AI.UI.helpers;
using static Enumerators;


namespace CustomAIControls
{
	public class ButtonEvent:ButtonAI
    {
        public ButtonEvent()
        {
            this.Cursor = Cursors.Hand;

            // Unlike ButtonButton, the size stays fixed while the button can still be dragged.
            Capabilities.CanResize = false;
            Capabilities.CanDrag = true;
            Capabilities.CanSelect = true;

            OriginalPrompt = "The user prompt that generated this button";
            ACTCodeSnippet = "// The EVENT Script Here";
            ACTField = null;
            AIEnabled = false;
            EntityName = "CONTACT";

            // ButtonName is left empty because an event is identified by EventName.
            ButtonName = "";
            EventName = "New Event";
            EventType = AiDesignMode.EventMode;

            ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Default;

            // Turning off the default look and feel lets the Flat style below override the shared
            // skin.
            LookAndFeel.UseDefaultLookAndFeel = false;
            LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat;
            ImageOptions.Image = ResourceLoader.GetBitmap("EventMode_24x24");
            Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        }

    }
}
