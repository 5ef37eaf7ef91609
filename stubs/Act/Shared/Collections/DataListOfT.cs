// Stands in for Act.Shared.Collections.DataList(Of T): a list of records of one kind, found by position or by
// the record's ID.
namespace Act.Shared.Collections
{
    public abstract class DataList<T> : DataList
    {
        public T this[int index] { get { return (T)InnerList[index]; } }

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
