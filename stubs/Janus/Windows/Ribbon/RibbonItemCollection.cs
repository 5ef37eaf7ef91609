// Stands in for the item collections of the Janus ribbon (a ribbon's tabs, a tab's groups, a group's
// commands, a gallery's items): a list that makes its owner the owner of each item added, sites the item
// in the owner's design container where the owner has one, and lays the owner control out again.
using System.Collections.ObjectModel;
using System.ComponentModel;
using Janus.Windows.Ribbon.Design;

namespace Janus.Windows.Ribbon
{
    public class RibbonItemCollection<T> : Collection<T> where T : Component
    {
        private readonly Component owner;

        internal RibbonItemCollection(Component owner)
        {
            this.owner = owner;
        }

        public void AddRange(T[] items)
        {
            foreach (T item in items)
                Add(item);
        }

        protected override void InsertItem(int index, T item)
        {
            base.InsertItem(index, item);
            DesignHelper.Adopt(owner, item);
        }

        protected override void SetItem(int index, T item)
        {
            DesignHelper.SetOwner(this[index], null);
            base.SetItem(index, item);
            DesignHelper.Adopt(owner, item);
        }

        protected override void RemoveItem(int index)
        {
            DesignHelper.SetOwner(this[index], null);
            base.RemoveItem(index);
            DesignHelper.Relayout(owner);
        }

        protected override void ClearItems()
        {
            foreach (T item in this)
                DesignHelper.SetOwner(item, null);
            base.ClearItems();
            DesignHelper.Relayout(owner);
        }
    }
}
