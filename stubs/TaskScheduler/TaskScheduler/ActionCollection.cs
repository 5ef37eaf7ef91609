// Stand-in for Microsoft.Win32.TaskScheduler.ActionCollection: the actions of a definition, in the order added.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Win32.TaskScheduler
{
    public class ActionCollection : IEnumerable<Action>
    {
        private readonly List<Action> items = new List<Action>();

        public Action Add(Action action)
        {
            this.items.Add(action);
            return action;
        }

        public IEnumerator<Action> GetEnumerator()
        {
            return this.items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }
    }
}
