// Stands in for Janus.Windows.ButtonBar.ButtonBarLayout: a saved button bar layout.
namespace Janus.Windows.ButtonBar
{
    public class ButtonBarLayout
    {
    }
}
