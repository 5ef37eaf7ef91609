// Stand-in for Microsoft.Win32.TaskScheduler.TaskService: the connection to the task store (TaskStore's XML file
// instead of Windows' Task Scheduler service): RootFolder, FindTask, NewTask.
using System;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskService : IDisposable
    {
        private readonly TaskStore store = new TaskStore();

        /// <summary>The root folder ("\"), which holds every task of the store.</summary>
        public TaskFolder RootFolder
        {
            get { return new TaskFolder(this.store); }
        }

        /// <summary>The registered task of that name (names are case-insensitive), or null. The store has one
        /// folder, so searchAllFolders changes nothing.</summary>
        public Task FindTask(string name, bool searchAllFolders = true)
        {
            string key = TaskStore.NameOf(name);
            return this.store.Contains(key) ? new Task(this.store, key) : null;
        }

        /// <summary>A new, empty definition; nothing is stored until it is registered.</summary>
        public TaskDefinition NewTask()
        {
            return new TaskDefinition();
        }

        public void Dispose()
        {
        }
    }
}
