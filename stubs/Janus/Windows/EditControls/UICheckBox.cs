// Stands in for Janus.Windows.EditControls.UICheckBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UICheckBox : System.Windows.Forms.CheckBox
    {
        /// <summary>The Office colour scheme and custom colour drawn with the Office visual styles (kept; WinForms draws its own).</summary>
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public System.Drawing.Color OfficeCustomColor { get; set; }
        /// <summary>Whether a focus rectangle is drawn around the text (kept).</summary>
        public bool ShowFocusRectangle { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
    }
}
