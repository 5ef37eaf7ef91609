// Stands in for Janus.Windows.Ribbon.ContainerControlCommand: a command that holds no other commands.
namespace Janus.Windows.Ribbon
{
    public class ContainerControlCommand : CommandBase
    {
    }
}
