// Stands in for the design-time helper of the Janus ExplorerBar: its groups dialog and its scroll bar.
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common.Design;

namespace Janus.Windows.ExplorerBar.Design
{

    public static class DesignHelper
    {
        public static void ShowAboutBox(ExplorerBar control)
        {
            PropertiesDialog.ShowAbout(control);
        }

        public static DialogResult ShowGroupsDesigner(ExplorerBar bar)
        {
            return PropertiesDialog.Show("ExplorerBar Designer", bar);
        }

        /// <summary>The vertical scroll bar, right of the client area while the groups overflow; empty otherwise.</summary>
        public static Rectangle GetScrollBarBounds(ExplorerBar bar)
        {
            if (!bar.VerticalScroll.Visible)
                return Rectangle.Empty;
            return new Rectangle(bar.ClientSize.Width, 0, SystemInformation.VerticalScrollBarWidth, bar.ClientSize.Height);
        }

        public static bool ScrollBarCapture(ExplorerBar bar)
        {
            return bar.Capture;
        }

        public static void ReleaseScrollBarCapture(ExplorerBar bar)
        {
            bar.Capture = false;
        }
    }
}
