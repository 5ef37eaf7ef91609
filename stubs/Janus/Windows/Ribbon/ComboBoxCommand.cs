// Stands in for Janus.Windows.Ribbon.ComboBoxCommand: a command that holds no other commands.
namespace Janus.Windows.Ribbon
{
    public class ComboBoxCommand : CommandBase
    {
    }
}
