// Stands in for Act.Framework.CustomEntities.CustomEntityList: records of a custom table (a query's result) and the
// fields to show them with.
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.CustomEntities
{
    public class CustomEntityList<T> : IEnumerable
    {
        internal readonly List<T> Items;
        public CustomEntityList() { Items = new List<T>(); FieldDescriptors = new List<CustomEntityFieldDescriptor>(); }
        internal CustomEntityList(IEnumerable<T> records) : this() { Items.AddRange(records); }

        public int Count { get { return Items.Count; } }
        public T this[int index] { get { return Items[index]; } }
        /// <summary>The fields of the list (for a grid's columns).</summary>
        public List<CustomEntityFieldDescriptor> FieldDescriptors { get; private set; }
        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
