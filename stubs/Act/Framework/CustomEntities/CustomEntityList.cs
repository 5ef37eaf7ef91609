// Stands in for Act.Framework.CustomEntities.CustomEntityList: records of a custom table (a query's result) and the
// fields to show them with.
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.CustomEntities
{
    public class CustomEntityList<T> : Act.Shared.Collections.DataList<T>, System.ComponentModel.IBindingList
    {
        internal readonly List<T> Items;
        internal override IList InnerList { get { return Items; } }
        public CustomEntityList() { Items = new List<T>(); FieldDescriptors = new List<CustomEntityFieldDescriptor>(); }
        internal CustomEntityList(IEnumerable<T> records) : this() { Items.AddRange(records); }

        public int Count { get { return Items.Count; } }
        public T this[int index] { get { return Items[index]; } }
        /// <summary>The fields of the list (for a grid's columns).</summary>
        public List<CustomEntityFieldDescriptor> FieldDescriptors { get; private set; }
        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }

        /// <summary>Makes a new record of the list's table (set by the manager that made the list).</summary>
        internal System.Func<T> NewEntity;

        // A binding list (a BindingSource over the list adds records through AddNew): AddNew makes a new record of
        // the table through its manager and adds it to the list; Update() on the record writes it.
        public object AddNew()
        {
            if (NewEntity == null) throw new System.NotSupportedException("The list has no manager to make a record with.");
            T item = NewEntity();
            Items.Add(item);
            Changed(System.ComponentModel.ListChangedType.ItemAdded, Items.Count - 1);
            return item;
        }
        public bool AllowNew { get { return NewEntity != null; } }
        public bool AllowEdit { get { return true; } }
        public bool AllowRemove { get { return true; } }
        public bool SupportsChangeNotification { get { return true; } }
        public bool SupportsSearching { get { return false; } }
        public bool SupportsSorting { get { return false; } }
        public bool IsSorted { get { return false; } }
        public System.ComponentModel.PropertyDescriptor SortProperty { get { return null; } }
        public System.ComponentModel.ListSortDirection SortDirection { get { return System.ComponentModel.ListSortDirection.Ascending; } }
        public event System.ComponentModel.ListChangedEventHandler ListChanged;
        private void Changed(System.ComponentModel.ListChangedType type, int index)
        {
            if (ListChanged != null) ListChanged(this, new System.ComponentModel.ListChangedEventArgs(type, index));
        }
        public void AddIndex(System.ComponentModel.PropertyDescriptor property) { }
        public void RemoveIndex(System.ComponentModel.PropertyDescriptor property) { }
        public void ApplySort(System.ComponentModel.PropertyDescriptor property, System.ComponentModel.ListSortDirection direction) { throw new System.NotSupportedException(); }
        public void RemoveSort() { throw new System.NotSupportedException(); }
        public int Find(System.ComponentModel.PropertyDescriptor property, object key) { throw new System.NotSupportedException(); }

        object IList.this[int index] { get { return Items[index]; } set { Items[index] = (T)value; Changed(System.ComponentModel.ListChangedType.ItemChanged, index); } }
        public bool IsReadOnly { get { return false; } }
        public bool IsFixedSize { get { return false; } }
        public int Add(object value) { Items.Add((T)value); Changed(System.ComponentModel.ListChangedType.ItemAdded, Items.Count - 1); return Items.Count - 1; }
        public void Clear() { Items.Clear(); Changed(System.ComponentModel.ListChangedType.Reset, -1); }
        public bool Contains(object value) { return value is T && Items.Contains((T)value); }
        public int IndexOf(object value) { return value is T ? Items.IndexOf((T)value) : -1; }
        public void Insert(int index, object value) { Items.Insert(index, (T)value); Changed(System.ComponentModel.ListChangedType.ItemAdded, index); }
        public void Remove(object value) { int i = IndexOf(value); if (i >= 0) RemoveAt(i); }
        public void RemoveAt(int index) { Items.RemoveAt(index); Changed(System.ComponentModel.ListChangedType.ItemDeleted, index); }
        public void CopyTo(System.Array array, int index) { ((ICollection)Items).CopyTo(array, index); }
        public bool IsSynchronized { get { return false; } }
        public object SyncRoot { get { return ((ICollection)Items).SyncRoot; } }
    }
}
