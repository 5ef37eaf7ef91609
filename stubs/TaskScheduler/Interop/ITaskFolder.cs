// Stands in for TaskScheduler.ITaskFolder (the COM interop of Windows' Task Scheduler): a folder of tasks.
namespace TaskScheduler
{
    public interface ITaskFolder
    {
        /// <summary>The registered task of that name; throws where there is none (as the service does).</summary>
        IRegisteredTask GetTask(string path);

        /// <summary>Deletes the task of that name; throws where there is none.</summary>
        void DeleteTask(string name, int flags);
    }
}
