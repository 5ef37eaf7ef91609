// Stands in for the tagged-items collection of an ACT! list (DataList.TaggedItems): the IDs of the list's
// records that are tagged (chosen) in its view. A record, a list of records or an ID can be added or removed.
using System.Collections;
using System.Collections.Generic;

namespace Act.Shared.Collections
{
    public class TaggedItemCollection : IEnumerable
    {
        private readonly List<System.Guid> ids = new List<System.Guid>();

        public int Count { get { return ids.Count; } }

        private static IEnumerable<System.Guid> IdsOf(object item)
        {
            if (item is System.Guid) { yield return (System.Guid)item; yield break; }
            IData record = item as IData;
            if (record != null) { yield return record.ID; yield break; }
            IEnumerable list = item as IEnumerable;
            if (list != null && !(item is string))
            {
                foreach (object o in list) foreach (System.Guid id in IdsOf(o)) yield return id;
                yield break;
            }
            if (item != null) throw new System.ArgumentException("Not a record, a list of records or an ID", "item");
        }

        /// <summary>Tags the record, each record of a list, or the ID (once each).</summary>
        public void Add(object item)
        {
            foreach (System.Guid id in IdsOf(item)) if (!ids.Contains(id)) ids.Add(id);
        }

        /// <summary>Untags the record, each record of a list, or the ID.</summary>
        public void Remove(object item)
        {
            foreach (System.Guid id in IdsOf(item)) ids.Remove(id);
        }

        public void Clear() { ids.Clear(); }

        public bool Contains(System.Guid id) { return ids.Contains(id); }

        public IEnumerator GetEnumerator() { return ids.GetEnumerator(); }

        /// <summary>The records of the list that are tagged, ordered by the sort criteria (the first that applies
        /// decides), as the managers' GetTagged... methods return them.</summary>
        internal static List<T> Tagged<T>(IEnumerable<T> records, TaggedItemCollection tags, SortCriteria[] sort) where T : IData
        {
            List<T> found = new List<T>();
            foreach (T r in records) if (tags.Contains(r.ID)) found.Add(r);
            if (sort != null && sort.Length > 0) found.Sort((a, b) => SortCriteria.Compare(sort, a, b));
            return found;
        }
    }
}
