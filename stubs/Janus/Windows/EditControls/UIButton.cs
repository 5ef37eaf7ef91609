// Stands in for Janus.Windows.EditControls.UIButton (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIButton : System.Windows.Forms.Button
    {

        public ButtonStyle ButtonStyle { get; set; }
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }

        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
    }
}
