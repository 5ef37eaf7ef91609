// Stand-in for Microsoft.Win32.TaskScheduler.TaskFolder: the root folder of the task store: Tasks,
// RegisterTaskDefinition, DeleteTask.
using System.IO;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskFolder
    {
        private readonly TaskStore store;

        internal TaskFolder(TaskStore store)
        {
            this.store = store;
        }

        /// <summary>The tasks registered in the folder.</summary>
        public TaskCollection Tasks
        {
            get { return new TaskCollection(this.store); }
        }

        /// <summary>Stores the definition under that name, replacing a task of the same name, and returns the
        /// registered task.</summary>
        public Task RegisterTaskDefinition(string path, TaskDefinition definition)
        {
            string key = TaskStore.NameOf(path);
            this.store.Save(key, definition);
            return new Task(this.store, key);
        }

        /// <summary>Removes the task of that name; a name not registered throws when exceptionOnNotExists is set,
        /// as the service does.</summary>
        public void DeleteTask(string name, bool exceptionOnNotExists = true)
        {
            string key = TaskStore.NameOf(name);
            if (!this.store.Delete(key) && exceptionOnNotExists)
            {
                throw new FileNotFoundException("The task '" + key + "' does not exist.", key);
            }
        }
    }
}
