// Stands in for Janus.Windows.Ribbon.ControlBoxMenu: the menu of the ribbon's file menu button; like a
// command it has super-tip settings, and its commands open under the button.
namespace Janus.Windows.Ribbon
{
    public class ControlBoxMenu : CommandBase
    {
    }
}
