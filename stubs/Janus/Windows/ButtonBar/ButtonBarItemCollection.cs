// Stands in for Janus.Windows.ButtonBar.ButtonBarItemCollection: the items of a ButtonBarGroup.
using System.Collections.ObjectModel;

namespace Janus.Windows.ButtonBar
{
    public class ButtonBarItemCollection : Collection<ButtonBarItem>
    {
        private readonly ButtonBarGroup owner;

        internal ButtonBarItemCollection(ButtonBarGroup owner)
        {
            this.owner = owner;
        }

        protected override void InsertItem(int index, ButtonBarItem item)
        {
            item.Group = owner;
            base.InsertItem(index, item);
        }

        public void AddRange(ButtonBarItem[] items)
        {
            foreach (ButtonBarItem item in items) Add(item);
        }
    }
}
