// Stands in for Janus.Windows.UI.Tab.UITab (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Tab
{
    public class UITab : System.Windows.Forms.TabControl
    {
        public event System.EventHandler<Janus.Windows.UI.Tab.TabEventArgs> SelectedTabChanged;

        public int FirstTabOffset { get; set; }

    }
}
