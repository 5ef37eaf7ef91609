// Stands in for Janus.Windows.UI.Dock.UIPanelManager (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Dock
{
    public class UIPanelManager : System.ComponentModel.Component
    {
        public event System.EventHandler<Janus.Windows.UI.Dock.PanelActionEventArgs> PanelDockStateChanged;

        private readonly UIPanelCollection panels;

        public UIPanelManager()
        {
            panels = new UIPanelCollection(null, this);
        }

        public event PanelActionCancelEventHandler PanelStartDrag;
        public event PanelDragDropEventHandler PanelDrop;
        public event PanelActionCancelEventHandler PanelAutoHideChanging;
        public event PanelActionEventHandler PanelAutoHideChanged;
        /// <summary>Raised when a panel of the manager becomes the active one.</summary>
        public event PanelActionEventHandler PanelActivated;

        /// <summary>The top-level panels (and groups) of the manager.</summary>
        public UIPanelCollection Panels
        {
            get { return panels; }
        }

        private readonly PanelSettings defaultPanelSettings = new PanelSettings();

        /// <summary>The settings the manager gives its panels.</summary>
        public PanelSettings DefaultPanelSettings
        {
            get { return defaultPanelSettings; }
        }

        /// <summary>The layout in use; none until one is made current.</summary>
        public UIPanelLayout CurrentLayout { get; set; }

        /// <summary>Writes the panels' state to the stream (XML).</summary>
        public void SaveLayoutFile(System.IO.Stream stream)
        {
            UIPanelLayoutFile.Save(panels, stream);
        }

        /// <summary>Applies a layout written by SaveLayoutFile to the panels.</summary>
        public void LoadLayoutFile(System.IO.Stream stream)
        {
            UIPanelLayoutFile.Load(panels, stream);
        }

        /// <summary>The control the panels dock on.</summary>
        public System.Windows.Forms.Control ContainerControl { get; set; }

        /// <summary>Starts dragging a panel unless a PanelStartDrag handler cancels.</summary>
        public bool StartDrag(UIPanelBase panel)
        {
            PanelActionCancelEventArgs e = new PanelActionCancelEventArgs(panel);
            if (PanelStartDrag != null)
                PanelStartDrag(this, e);
            return !e.Cancel;
        }

        internal void RaisePanelDrop(UIPanelBase panel)
        {
            if (PanelDrop != null)
                PanelDrop(this, new PanelDragDropEventArgs(panel));
        }

        internal bool RaiseAutoHideChanging(UIPanelBase panel)
        {
            PanelActionCancelEventArgs e = new PanelActionCancelEventArgs(panel);
            if (PanelAutoHideChanging != null)
                PanelAutoHideChanging(this, e);
            return !e.Cancel;
        }

        internal void RaiseAutoHideChanged(UIPanelBase panel)
        {
            if (PanelAutoHideChanged != null)
                PanelAutoHideChanged(this, new PanelActionEventArgs(panel));
        }
    }
}
