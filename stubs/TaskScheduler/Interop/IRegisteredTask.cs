// Stands in for TaskScheduler.IRegisteredTask (the COM interop of Windows' Task Scheduler): a registered task.
namespace TaskScheduler
{
    public interface IRegisteredTask
    {
        /// <summary>Runs the task's actions now.</summary>
        void Run(object parameters);
    }
}
