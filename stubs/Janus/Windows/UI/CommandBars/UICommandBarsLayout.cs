// Stands in for Janus.Windows.UI.CommandBars.UICommandBarsLayout: a saved command bars layout.
namespace Janus.Windows.UI.CommandBars
{

    public class UICommandBarsLayout
    {
    }
}
