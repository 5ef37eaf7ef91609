// Part of the Janus ribbon stand-in: the drop-down menu that a ribbon or context menu has open, which the
// designer hides while its window is inactive and opens again where it was.
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Ribbon
{
    internal class ChildMenu
    {
        private ToolStripDropDown menu;
        private Control parent;
        private Point location;
        private bool hidden;

        internal void Open(ToolStripDropDown menu, Control parent, Point location)
        {
            Close();
            this.menu = menu;
            this.parent = parent;
            this.location = location;
            hidden = false;
            menu.Show(parent, location);
        }

        internal void Hide()
        {
            if (menu != null && !menu.IsDisposed && menu.Visible)
            {
                hidden = true;
                menu.Close();
            }
        }

        internal void Reshow()
        {
            if (hidden && menu != null && !menu.IsDisposed && parent != null && !parent.IsDisposed)
            {
                hidden = false;
                menu.Show(parent, location);
            }
        }

        internal void Close()
        {
            if (menu != null && !menu.IsDisposed)
                menu.Close();
            hidden = false;
        }
    }
}
