// Stands in for Act.Shared.Collections.DataList(Of T): a list of records of one kind, found by position or by
// the record's ID. Its records are also an IEnumerable(Of T) (for queries); For Each walks them as before.
namespace Act.Shared.Collections
{
    public abstract class DataList<T> : DataList, System.Collections.Generic.IEnumerable<T>
    {
        public T this[int index] { get { return (T)InnerList[index]; } }

        System.Collections.Generic.IEnumerator<T> System.Collections.Generic.IEnumerable<T>.GetEnumerator()
        {
            foreach (object item in InnerList) yield return (T)item;
        }

        /// <summary>The position of the record with the ID (IData), -1 when the list has none.</summary>
        public int IndexOfKey(System.Guid id)
        {
            for (int i = 0; i < InnerList.Count; i++)
            {
                IData d = InnerList[i] as IData;
                if (d != null && d.ID == id) return i;
            }
            return -1;
        }

        private readonly TaggedItemCollection taggedItems = new TaggedItemCollection();

        /// <summary>The records of the list that are tagged (chosen) in its view.</summary>
        public TaggedItemCollection TaggedItems { get { return taggedItems; } }

        /// <summary>The IDs of the records of a list that are tagged (selected) in its view.</summary>
        public class TaggedObjectCollection<TItem> : System.Collections.ObjectModel.Collection<System.Guid>
        {
        }
    }
}
