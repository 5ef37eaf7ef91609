// Stands in for Janus.Windows.UI.Dock.UIPanelCollection: the panels of a manager or of a group; an
// added panel joins its owner.
using System.Collections.ObjectModel;

namespace Janus.Windows.UI.Dock
{

    public class UIPanelCollection : Collection<UIPanelBase>
    {
        private readonly UIPanelGroup group;
        private readonly UIPanelManager manager;

        internal UIPanelCollection(UIPanelGroup group, UIPanelManager manager)
        {
            this.group = group;
            this.manager = manager;
        }

        protected override void InsertItem(int index, UIPanelBase item)
        {
            base.InsertItem(index, item);
            if (group != null)
            {
                item.ParentGroup = group;
                item.PanelManager = group.PanelManager;
                group.PanelAdded(item);
            }
            else
            {
                item.PanelManager = manager;
                if (manager.ContainerControl != null)
                    manager.ContainerControl.Controls.Add(item);
            }
        }

        protected override void SetItem(int index, UIPanelBase item)
        {
            RemoveItem(index);
            InsertItem(index, item);
        }

        protected override void RemoveItem(int index)
        {
            UIPanelBase item = this[index];
            base.RemoveItem(index);
            if (group != null && item.ParentGroup == group)
                item.ParentGroup = null;
            if (item.Parent != null)
                item.Parent.Controls.Remove(item);
            if (group != null)
                group.PanelRemoved(item);
        }
    }
}
