// Stands in for Janus.Windows.UI.Dock.PanelActionEventArgs: the panel an action is about.
using System;
using System.ComponentModel;

namespace Janus.Windows.UI.Dock
{

    public class PanelActionEventArgs : EventArgs
    {
        public PanelActionEventArgs(UIPanelBase panel)
        {
            Panel = panel;
        }

        public UIPanelBase Panel { get; private set; }
    }
}
