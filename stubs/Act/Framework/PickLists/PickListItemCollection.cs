// Stands in for Act.Framework.PickLists.PickListItemCollection (outside code that can't be had): the entries of a
// pick list, in order (Add, Remove, Clear, Count, Item).
namespace Act.Framework.PickLists
{
    public class PickListItemCollection : System.Collections.ObjectModel.Collection<PickListItem>
    {
        public PickListItemCollection() { }

        internal PickListItemCollection(System.Collections.Generic.IEnumerable<PickListItem> items)
        {
            foreach (PickListItem item in items) Add(item);
        }
    }
}
