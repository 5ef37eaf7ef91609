// Stands in for Act.Shared.Collections.DataList: the common base of the lists ACT! returns (contacts, companies,
// groups, opportunities, notes); callers cast a list to it to count or walk it. It also holds the nested
// DataDescriptorCollection type that the project's declarations name.
using System.Collections;

namespace Act.Shared.Collections
{
    public abstract class DataList : IEnumerable
    {
        /// <summary>The items of the list (each list keeps its own).</summary>
        internal abstract IList InnerList { get; }

        public int Count { get { return InnerList.Count; } }

        public IEnumerator GetEnumerator() { return InnerList.GetEnumerator(); }

        /// <summary>The order the list's view shows its records in (none: as read).</summary>
        public SortCriteria[] SortCriteria { get; set; } = new SortCriteria[0];

        /// <summary>Raised after Sort has put the records in a new order.</summary>
        public event System.EventHandler Sorted;

        /// <summary>Puts the records in the order of the criteria (the first that tells two apart decides;
        /// records they don't tell apart keep their order) and keeps the criteria.</summary>
        public void Sort(SortCriteria[] criteria)
        {
            System.Collections.Generic.List<object> items = new System.Collections.Generic.List<object>();
            foreach (object o in InnerList) items.Add(o);
            System.Collections.Generic.List<object> sorted = new System.Collections.Generic.List<object>(
                System.Linq.Enumerable.OrderBy(items, o => o, new CriteriaComparer(criteria)));
            for (int i = 0; i < sorted.Count; i++) InnerList[i] = sorted[i];
            SortCriteria = criteria ?? new SortCriteria[0];
            if (Sorted != null) Sorted(this, System.EventArgs.Empty);
        }

        private class CriteriaComparer : System.Collections.Generic.IComparer<object>
        {
            private readonly SortCriteria[] criteria;
            public CriteriaComparer(SortCriteria[] criteria) { this.criteria = criteria; }
            public int Compare(object x, object y) { return Act.Shared.Collections.SortCriteria.Compare(criteria, x, y); }
        }

        /// <summary>The position of the record (by its ID) in the list; -1 where it is not in it.</summary>
        public int IndexOf(IData record)
        {
            if (record == null) return -1;
            for (int i = 0; i < InnerList.Count; i++)
            {
                IData d = InnerList[i] as IData;
                if (d != null && d.ID == record.ID) return i;
            }
            return -1;
        }

        private readonly DataDescriptorCollection fieldDescriptors = new DataDescriptorCollection();

        /// <summary>The field descriptors of the list's columns (the fields a view of the list shows).</summary>
        public DataDescriptorCollection FieldDescriptors { get { return fieldDescriptors; } }

        /// <summary>Stands in for Act.Shared.Collections.DataList.DataDescriptorCollection: the field descriptors of a list's columns.</summary>
        public class DataDescriptorCollection : System.Collections.ObjectModel.Collection<Act.Framework.ComponentModel.DBFieldDescriptor>
        {
        }
    }
}
