// Stands in for Janus.Windows.ButtonBar.ButtonBarGroupCollection: the groups of a ButtonBar.
using System.Collections.ObjectModel;

namespace Janus.Windows.ButtonBar
{
    public class ButtonBarGroupCollection : Collection<ButtonBarGroup>
    {
        private readonly ButtonBar owner;

        internal ButtonBarGroupCollection(ButtonBar owner)
        {
            this.owner = owner;
        }

        protected override void InsertItem(int index, ButtonBarGroup item)
        {
            item.ButtonBar = owner;
            base.InsertItem(index, item);
            owner.Invalidate();
        }

        public void AddRange(ButtonBarGroup[] items)
        {
            foreach (ButtonBarGroup item in items) Add(item);
        }

        /// <summary>The group of that key, or null.</summary>
        public ButtonBarGroup this[string key]
        {
            get
            {
                foreach (ButtonBarGroup item in this)
                    if (item.Key == key) return item;
                return null;
            }
        }
    }
}
