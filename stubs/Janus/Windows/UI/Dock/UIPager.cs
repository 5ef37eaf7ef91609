// Stands in for Janus.Windows.UI.Dock.UIPager (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Dock
{
    public class UIPager
    {
    }
}
