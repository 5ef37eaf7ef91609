// Stands in for Janus.Windows.UI.Tab.UITabLayout: a saved tab layout.
namespace Janus.Windows.UI.Tab
{

    public class UITabLayout
    {
    }
}
