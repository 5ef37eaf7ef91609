// Stands in for Janus.Windows.UI.Tab.UITabPage (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Tab
{
    public class UITabPage : System.Windows.Forms.TabPage
    {
    }
}
