// Stands in for Janus.Windows.ButtonBar.ButtonBarContainerControl: a panel a group shows.
namespace Janus.Windows.ButtonBar
{
    public class ButtonBarContainerControl : System.Windows.Forms.Panel
    {
    }
}
