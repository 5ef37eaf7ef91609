// Stand-in for Microsoft.Win32.TaskScheduler.Action: the base of a task's actions.
namespace Microsoft.Win32.TaskScheduler
{
    public abstract class Action
    {
    }
}
