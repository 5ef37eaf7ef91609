// Stand-in for Microsoft.Win32.TaskScheduler.TaskCollection: the tasks of a folder; indexing by a name not
// registered throws, as the service's collection does.
using System;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskCollection
    {
        private readonly TaskStore store;

        internal TaskCollection(TaskStore store)
        {
            this.store = store;
        }

        public Task this[string name]
        {
            get
            {
                string key = TaskStore.NameOf(name);
                if (!this.store.Contains(key))
                {
                    throw new ArgumentOutOfRangeException("name", "No task named '" + key + "' is registered.");
                }
                return new Task(this.store, key);
            }
        }
    }
}
