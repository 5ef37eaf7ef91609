// Stands in for TaskScheduler.TaskScheduler (the COM interop of Windows' Task Scheduler, which Mono has not): the
// connection to the same task store as the managed stand-in (Microsoft.Win32.TaskScheduler.TaskService).
namespace TaskScheduler
{
    public class TaskScheduler
    {
        private Microsoft.Win32.TaskScheduler.TaskService service;

        /// <summary>Connects to the task store of this machine.</summary>
        public void Connect()
        {
            service = new Microsoft.Win32.TaskScheduler.TaskService();
        }

        /// <summary>The folder of that path; the store has one folder ("\"), which holds every task.</summary>
        public ITaskFolder GetFolder(string path)
        {
            if (service == null) throw new System.InvalidOperationException("The Task Scheduler is not connected.");
            return new RegisteredTaskFolder(service);
        }
    }
}
