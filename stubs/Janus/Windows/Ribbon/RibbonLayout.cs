// Stands in for Janus.Windows.Ribbon.RibbonLayout: a saved ribbon layout.
namespace Janus.Windows.Ribbon
{
    public class RibbonLayout
    {
    }
}
