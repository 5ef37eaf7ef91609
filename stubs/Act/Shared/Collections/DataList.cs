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

        private readonly DataDescriptorCollection fieldDescriptors = new DataDescriptorCollection();

        /// <summary>The field descriptors of the list's columns (the fields a view of the list shows).</summary>
        public DataDescriptorCollection FieldDescriptors { get { return fieldDescriptors; } }

        /// <summary>Stands in for Act.Shared.Collections.DataList.DataDescriptorCollection: the field descriptors of a list's columns.</summary>
        public class DataDescriptorCollection : System.Collections.ObjectModel.Collection<Act.Framework.ComponentModel.DBFieldDescriptor>
        {
        }
    }
}
