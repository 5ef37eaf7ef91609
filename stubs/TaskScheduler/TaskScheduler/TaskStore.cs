// Not a type of the package: the task store that stands in for Windows' Task Scheduler service, one XML file
// (Tasks.xml in the TaskScheduler folder of the user's application-data folder) holding each registered task's
// definition and last run. Every call reads the file afresh, and every change writes it, so that several
// TaskService objects and programs see the same tasks.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Win32.TaskScheduler
{
    internal sealed class TaskStore
    {
        /// <summary>The service's "never run" time.</summary>
        internal static readonly DateTime NeverRun = new DateTime(1999, 11, 30);

        private static readonly object FileLock = new object();

        internal static string FilePath
        {
            get
            {
                string folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TaskScheduler");
                return Path.Combine(folder, "Tasks.xml");
            }
        }

        /// <summary>A task's name without the root folder's "\" before it.</summary>
        internal static string NameOf(string path)
        {
            if (string.IsNullOrEmpty(path))
            {
                throw new ArgumentNullException("path", "A task needs a name.");
            }
            return path.TrimStart('\\', '/');
        }

        internal bool Contains(string name)
        {
            return Find(ReadAll(), name) != null;
        }

        internal TaskDefinition Load(string name)
        {
            XElement task = Find(ReadAll(), name);
            if (task == null)
            {
                throw new FileNotFoundException("The task '" + name + "' does not exist.", name);
            }
            TaskDefinition definition = new TaskDefinition();
            definition.RegistrationInfo.Description = (string)task.Element("Description");
            foreach (XElement trigger in task.Element("Triggers").Elements())
            {
                definition.Triggers.Add(Trigger.Read(trigger));
            }
            foreach (XElement exec in task.Element("Actions").Elements("ExecAction"))
            {
                definition.Actions.Add(new ExecAction
                {
                    Path = (string)exec.Attribute("path"),
                    Arguments = (string)exec.Attribute("arguments"),
                    WorkingDirectory = (string)exec.Attribute("workingDirectory")
                });
            }
            return definition;
        }

        /// <summary>Stores the definition under the name, in place of a task of that name (whose last run goes).</summary>
        internal void Save(string name, TaskDefinition definition)
        {
            XElement triggers = new XElement("Triggers");
            foreach (Trigger trigger in definition.Triggers)
            {
                XElement element = new XElement(trigger.GetType().Name);
                trigger.WriteTo(element);
                triggers.Add(element);
            }
            XElement actions = new XElement("Actions");
            foreach (Action action in definition.Actions)
            {
                ExecAction exec = action as ExecAction;
                if (exec != null)
                {
                    actions.Add(new XElement("ExecAction",
                        new XAttribute("path", exec.Path ?? string.Empty),
                        new XAttribute("arguments", exec.Arguments ?? string.Empty),
                        new XAttribute("workingDirectory", exec.WorkingDirectory ?? string.Empty)));
                }
            }
            XElement task = new XElement("Task", new XAttribute("name", name),
                new XElement("Description", definition.RegistrationInfo.Description ?? string.Empty), triggers, actions);
            Change(root =>
            {
                XElement old = Find(root, name);
                if (old != null)
                {
                    old.Remove();
                }
                root.Add(task);
                return true;
            });
        }

        internal bool Delete(string name)
        {
            return Change(root =>
            {
                XElement task = Find(root, name);
                if (task == null)
                {
                    return false;
                }
                task.Remove();
                return true;
            });
        }

        internal DateTime LastRun(string name)
        {
            XElement task = Find(ReadAll(), name);
            string lastRun = task == null ? null : (string)task.Attribute("lastRun");
            return lastRun == null ? NeverRun : DateTime.ParseExact(lastRun, "s", CultureInfo.InvariantCulture);
        }

        internal void SetLastRun(string name, DateTime time)
        {
            Change(root =>
            {
                XElement task = Find(root, name);
                if (task == null)
                {
                    return false;
                }
                task.SetAttributeValue("lastRun", time.ToString("s", CultureInfo.InvariantCulture));
                return true;
            });
        }

        private static XElement Find(XElement root, string name)
        {
            return root.Elements("Task").FirstOrDefault(t => string.Equals((string)t.Attribute("name"), name, StringComparison.OrdinalIgnoreCase));
        }

        private static XElement ReadAll()
        {
            lock (FileLock)
            {
                return File.Exists(FilePath) ? XElement.Load(FilePath) : new XElement("Tasks");
            }
        }

        /// <summary>Applies a change to the file's tasks and writes them back when the change says it changed something.</summary>
        private static bool Change(Func<XElement, bool> change)
        {
            lock (FileLock)
            {
                XElement root = ReadAll();
                if (!change(root))
                {
                    return false;
                }
                Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
                root.Save(FilePath);
                return true;
            }
        }
    }
}
