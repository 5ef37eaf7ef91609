// Stands in for Janus.Windows.ExplorerBar.ExplorerBarContainerControl: the panel a group shows.
namespace Janus.Windows.ExplorerBar
{

    public class ExplorerBarContainerControl : System.Windows.Forms.Panel
    {
    }
}
