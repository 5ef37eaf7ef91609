// Stands in for DevExpress.XtraBars.PopupMenu (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class PopupMenu : PopupMenuBase
    {
        public PopupMenu() { }

        /// <summary>A menu of the manager's form.</summary>
        public PopupMenu(BarManager manager) { this.manager = manager; }

        /// <summary>A menu the form's components container holds.</summary>
        public PopupMenu(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        private readonly BarManager manager;

        private readonly System.Collections.Generic.List<BarItem> items = new System.Collections.Generic.List<BarItem>();

        /// <summary>Adds the item to the end of the menu.</summary>
        public void AddItem(BarItem item) { items.Add(item); }

        private readonly BarItemLinkCollection itemLinks = new BarItemLinkCollection();

        /// <summary>The menu's items as links (the designer adds them here); the menu shows them after AddItem's.</summary>
        public BarItemLinkCollection ItemLinks { get { return itemLinks; } }

        /// <summary>The menu as a WinForms context menu whose entries raise their items' ItemClick.</summary>
        internal System.Windows.Forms.ContextMenuStrip ToContextMenuStrip()
        {
            var strip = new System.Windows.Forms.ContextMenuStrip();
            var shown = new System.Collections.Generic.List<BarItem>(items);
            foreach (BarItemLink link in itemLinks) if (link.Item != null) shown.Add(link.Item);
            foreach (BarItem item in shown)
            {
                BarItem barItem = item;
                var entry = new System.Windows.Forms.ToolStripMenuItem(barItem.Caption) { Enabled = barItem.Enabled };
                entry.Click += (s, e) => barItem.PerformClick();
                strip.Items.Add(entry);
            }
            return strip;
        }
    }
}
