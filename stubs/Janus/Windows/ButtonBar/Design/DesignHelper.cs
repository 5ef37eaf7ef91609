// Stands in for the design-time helper of the Janus ButtonBar: group header bounds and item scrolling.
using System.Drawing;
using Janus.Windows.Common.Design;

namespace Janus.Windows.ButtonBar.Design
{
    public static class DesignHelper
    {
        public static void ShowAboutBox(ButtonBar control)
        {
            PropertiesDialog.ShowAbout(control);
        }

        public static Rectangle GetGroupBounds(ButtonBarGroup group)
        {
            return group.ButtonBar.GetGroupBounds(group);
        }

        /// <summary>The scroll-up arrow: the right end of the first item row, shown while items are scrolled away.</summary>
        public static bool IsPointOverScrollUp(ButtonBar bar, Point pos)
        {
            if (bar.SelectedGroup == null || bar.FirstVisibleItem == 0)
                return false;
            Rectangle header = bar.GetGroupBounds(bar.SelectedGroup);
            return new Rectangle(header.Right - ButtonBar.RowHeight, header.Bottom, ButtonBar.RowHeight, ButtonBar.RowHeight).Contains(pos);
        }

        /// <summary>The scroll-down arrow: the right end of the last item row, shown while items are left below.</summary>
        public static bool IsPointOverScrollDown(ButtonBar bar, Point pos)
        {
            if (bar.SelectedGroup == null || bar.FirstVisibleItem >= bar.SelectedGroup.Items.Count - 1)
                return false;
            int bottom = bar.ClientSize.Height - (bar.Groups.Count - 1 - bar.SelectedGroup.Index) * ButtonBar.RowHeight;
            return new Rectangle(bar.ClientSize.Width - ButtonBar.RowHeight, bottom - ButtonBar.RowHeight, ButtonBar.RowHeight, ButtonBar.RowHeight).Contains(pos);
        }

        public static void ScrollItemsDown(ButtonBar bar)
        {
            bar.FirstVisibleItem++;
        }

        public static void ScrollItemsUp(ButtonBar bar)
        {
            bar.FirstVisibleItem--;
        }
    }
}
