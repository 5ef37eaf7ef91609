// The stand-in's ITaskFolder (TaskScheduler COM interop): the root folder of the task store.
namespace TaskScheduler
{
    internal class RegisteredTaskFolder : ITaskFolder
    {
        private readonly Microsoft.Win32.TaskScheduler.TaskService service;

        internal RegisteredTaskFolder(Microsoft.Win32.TaskScheduler.TaskService service) { this.service = service; }

        public IRegisteredTask GetTask(string path)
        {
            Microsoft.Win32.TaskScheduler.Task task = service.FindTask(path);
            if (task == null) throw new System.IO.FileNotFoundException("The task does not exist.", path);
            return new RegisteredTask(task);
        }

        public void DeleteTask(string name, int flags)
        {
            service.RootFolder.DeleteTask(name, true);
        }
    }
}
