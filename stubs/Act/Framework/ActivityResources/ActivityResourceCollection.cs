// Stands in for Act.Framework.ActivityResources.ActivityResourceCollection (outside code that can't be had): the
// resources an activity books; an activity's collection is written by the activity's Update().
using System;
using System.Collections.Generic;

namespace Act.Framework.ActivityResources
{
    public class ActivityResourceCollection : ActivityResourceList
    {
        private readonly List<ActivityResource> items = new List<ActivityResource>();

        public ActivityResourceCollection() { }

        /// <summary>The resources of a comma-separated ID list (ids of no resource are skipped).</summary>
        internal ActivityResourceCollection(ActFramework framework, string ids)
        {
            ActivityResource[] all = framework.ActivityResources.GetResources();
            foreach (string id in ids.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
                foreach (ActivityResource r in all)
                    if (r.Key == new Guid(id)) items.Add(r);
        }

        public int Count { get { return items.Count; } }

        public ActivityResource this[int index] { get { return items[index]; } }

        /// <summary>Adds a resource (once).</summary>
        public void Add(ActivityResource resource)
        {
            if (resource == null) throw new ArgumentNullException("resource");
            if (!items.Exists(r => r.Key == resource.Key)) items.Add(resource);
        }

        public void Clear() { items.Clear(); }

        public override IEnumerator<ActivityResource> GetEnumerator() { return items.GetEnumerator(); }

        internal string IdList()
        {
            List<string> ids = new List<string>();
            foreach (ActivityResource r in items) ids.Add(r.Key.ToString());
            return string.Join(",", ids.ToArray());
        }
    }
}
