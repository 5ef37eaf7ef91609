// Stand-in for Act.Framework.Activities.ActivityList: the activities a query returned.
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Activities
{
    public class ActivityList : IEnumerable
    {
        private readonly List<Activity> items;

        internal ActivityList(List<Activity> items) { this.items = items; }

        public int Count { get { return items.Count; } }

        /// <summary>The activity at this position.</summary>
        public Activity this[int index] { get { return items[index]; } }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }
}
