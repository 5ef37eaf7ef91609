// Stand-in for Microsoft.Win32.TaskScheduler.TriggerCollection: the triggers of a definition, in the order added.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Win32.TaskScheduler
{
    public class TriggerCollection : IEnumerable<Trigger>
    {
        private readonly List<Trigger> items = new List<Trigger>();

        public int Count
        {
            get { return this.items.Count; }
        }

        public Trigger this[int index]
        {
            get { return this.items[index]; }
        }

        public Trigger Add(Trigger trigger)
        {
            this.items.Add(trigger);
            return trigger;
        }

        public IEnumerator<Trigger> GetEnumerator()
        {
            return this.items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }
    }
}
