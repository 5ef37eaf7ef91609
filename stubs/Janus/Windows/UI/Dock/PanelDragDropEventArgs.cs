// Stands in for Janus.Windows.UI.Dock.PanelDragDropEventArgs: the panel an action is about.
using System;
using System.ComponentModel;

namespace Janus.Windows.UI.Dock
{

    public class PanelDragDropEventArgs : EventArgs
    {
        public PanelDragDropEventArgs(UIPanelBase panel)
        {
            Panel = panel;
        }

        public UIPanelBase Panel { get; private set; }
    }
}
