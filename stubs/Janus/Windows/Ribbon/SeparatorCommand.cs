// Stands in for Janus.Windows.Ribbon.SeparatorCommand: a separator line between commands.
namespace Janus.Windows.Ribbon
{
    public class SeparatorCommand : CommandBase
    {
    }
}
