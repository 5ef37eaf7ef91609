// Stands in for Janus.Windows.UI.StatusBar.UIStatusBar: the status bar along a form's bottom edge.
namespace Janus.Windows.UI.StatusBar
{

    public class UIStatusBar : System.Windows.Forms.StatusStrip
    {
        // Settings kept as set.
        public Janus.Windows.UI.Office2007ColorScheme Office2007ColorScheme { get; set; }
        public System.Drawing.Color Office2007CustomColor { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
    }
}
