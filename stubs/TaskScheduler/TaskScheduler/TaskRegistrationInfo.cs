// Stand-in for Microsoft.Win32.TaskScheduler.TaskRegistrationInfo: a task's description.
namespace Microsoft.Win32.TaskScheduler
{
    public class TaskRegistrationInfo
    {
        public string Description { get; set; }
    }
}
