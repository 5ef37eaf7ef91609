// Stands in for Janus.Windows.ExplorerBar.ExplorerBarGroupCollection: the groups of an ExplorerBar.
using System.Collections.ObjectModel;

namespace Janus.Windows.ExplorerBar
{

    public class ExplorerBarGroupCollection : Collection<ExplorerBarGroup>
    {
        private readonly ExplorerBar owner;

        internal ExplorerBarGroupCollection(ExplorerBar owner)
        {
            this.owner = owner;
        }

        protected override void InsertItem(int index, ExplorerBarGroup item)
        {
            item.ExplorerBar = owner;
            base.InsertItem(index, item);
            owner.Invalidate();
        }
    }
}
