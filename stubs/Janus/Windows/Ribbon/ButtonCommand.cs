// Stands in for Janus.Windows.Ribbon.ButtonCommand (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Ribbon
{
    public class ButtonCommand : CommandBase
    {
    }
}
