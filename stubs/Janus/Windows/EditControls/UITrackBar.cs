// Stands in for Janus.Windows.EditControls.UITrackBar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UITrackBar : System.Windows.Forms.TrackBar
    {
        /// <summary>The Janus track bar takes a transparent background (the forms set Color.Transparent).</summary>
        public UITrackBar()
        {
            SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, true);
        }

        /// <summary>The colour of the slider (kept; the WinForms track bar draws its own).</summary>
        public System.Drawing.Color ThumbColor { get; set; }
    }
}
