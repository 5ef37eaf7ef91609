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
    }
}
