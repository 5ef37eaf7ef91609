// Stand-in helper: ends a panel drag of a UIPanelManager on mouse-up and tells the manager of the drop.
using System.Windows.Forms;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{

    public class PanelDragHandler : IMessageFilter
    {
        private const int WM_LBUTTONUP = 0x0202;
        private readonly UIPanelManager manager;

        public PanelDragHandler(UIPanelManager manager)
        {
            this.manager = manager;
        }

        /// <summary>The panel being dragged, null when no drag is in progress.</summary>
        public UIPanelBase DraggedPanel { get; set; }

        public void EndDrag()
        {
            if (DraggedPanel != null)
            {
                UIPanelBase panel = DraggedPanel;
                DraggedPanel = null;
                manager.RaisePanelDrop(panel);
            }
        }

        public bool PreFilterMessage(ref Message m)
        {
            if (DraggedPanel != null && m.Msg == WM_LBUTTONUP)
            {
                EndDrag();
                return true;
            }
            return false;
        }
    }
}
