// The stand-in's IRegisteredTask (TaskScheduler COM interop): a task of the store.
namespace TaskScheduler
{
    internal class RegisteredTask : IRegisteredTask
    {
        private readonly Microsoft.Win32.TaskScheduler.Task task;

        internal RegisteredTask(Microsoft.Win32.TaskScheduler.Task task) { this.task = task; }

        public void Run(object parameters) { task.Run(); }
    }
}
