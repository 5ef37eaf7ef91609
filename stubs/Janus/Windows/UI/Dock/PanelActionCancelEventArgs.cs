// Stands in for Janus.Windows.UI.Dock.PanelActionCancelEventArgs: the panel an action is about.
using System;
using System.ComponentModel;

namespace Janus.Windows.UI.Dock
{

    public class PanelActionCancelEventArgs : CancelEventArgs
    {
        public PanelActionCancelEventArgs(UIPanelBase panel)
        {
            Panel = panel;
        }

        public UIPanelBase Panel { get; private set; }
    }
}
