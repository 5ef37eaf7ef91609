// Stands in for Janus.Windows.ExplorerBar.ExplorerBarLayout: a saved explorer bar layout.
namespace Janus.Windows.ExplorerBar
{

    public class ExplorerBarLayout
    {
    }
}
