// Stand-in for Microsoft.Win32.TaskScheduler.Task: a registered task of the store: its definition, last and next
// run times, and Run (starts the task's programs now, as the service would; triggers start nothing here).
using System;
using System.Diagnostics;

namespace Microsoft.Win32.TaskScheduler
{
    public class Task
    {
        private readonly TaskStore store;
        private readonly string name;

        internal Task(TaskStore store, string name)
        {
            this.store = store;
            this.name = name;
        }

        /// <summary>The stored definition (a copy: changing it changes nothing until it is registered again).</summary>
        public TaskDefinition Definition
        {
            get { return this.store.Load(this.name); }
        }

        /// <summary>When Run last started the task; 30 Nov 1999 (the service's "never") if it never ran.</summary>
        public DateTime LastRunTime
        {
            get { return this.store.LastRun(this.name); }
        }

        /// <summary>The next time an enabled trigger is due, or DateTime.MinValue when none is.</summary>
        public DateTime NextRunTime
        {
            get
            {
                DateTime now = DateTime.Now;
                DateTime next = DateTime.MinValue;
                foreach (Trigger trigger in this.Definition.Triggers)
                {
                    DateTime due = trigger.NextAfter(now);
                    if (due != DateTime.MinValue && (next == DateTime.MinValue || due < next))
                    {
                        next = due;
                    }
                }
                return next;
            }
        }

        /// <summary>Starts each program action of the task now and records the run. As with the service, a
        /// program that can't be started does not make Run fail.</summary>
        public void Run()
        {
            foreach (Action action in this.Definition.Actions)
            {
                ExecAction exec = action as ExecAction;
                if (exec == null)
                {
                    continue;
                }
                ProcessStartInfo info = new ProcessStartInfo(exec.Path, exec.Arguments ?? string.Empty);
                info.UseShellExecute = false;
                if (!string.IsNullOrEmpty(exec.WorkingDirectory))
                {
                    info.WorkingDirectory = exec.WorkingDirectory;
                }
                try
                {
                    Process.Start(info);
                }
                catch (Exception ex)
                {
                    Trace.WriteLine("Task '" + this.name + "': " + exec.Path + " could not start: " + ex.Message);
                }
            }
            this.store.SetLastRun(this.name, DateTime.Now);
        }
    }
}
