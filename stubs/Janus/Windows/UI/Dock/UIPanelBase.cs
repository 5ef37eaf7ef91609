// Stands in for Janus.Windows.UI.Dock.UIPanelBase: a docking panel (or group) of a UIPanelManager,
// with its Id, dock style, group and auto-hide state.
using System;
using System.Windows.Forms;

namespace Janus.Windows.UI.Dock
{

    public class UIPanelBase : Panel, System.ComponentModel.ISupportInitialize
    {
        /// <summary>The designer brackets its settings with these; the panel applies each setting as it is made.</summary>
        public void BeginInit() { }
        public void EndInit() { }

        private UIPanelGroup parentGroup;
        private bool autoHide;
        private PanelDockStyle dockStyle = PanelDockStyle.Left;

        public Guid Id { get; set; } = Guid.NewGuid();

        public UIPanelManager PanelManager { get; internal set; }

        public Control ContainerCaptionControl { get; set; }

        public PanelDockStyle DockStyle
        {
            get { return dockStyle; }
            set
            {
                dockStyle = value;
                Dock = DockOf(value);
            }
        }

        /// <summary>The WinForms dock of a Janus dock style (a floating panel docks nowhere).</summary>
        internal static System.Windows.Forms.DockStyle DockOf(PanelDockStyle value)
        {
            switch (value)
            {
                case PanelDockStyle.Left: return System.Windows.Forms.DockStyle.Left;
                case PanelDockStyle.Right: return System.Windows.Forms.DockStyle.Right;
                case PanelDockStyle.Top: return System.Windows.Forms.DockStyle.Top;
                case PanelDockStyle.Bottom: return System.Windows.Forms.DockStyle.Bottom;
                case PanelDockStyle.Fill: return System.Windows.Forms.DockStyle.Fill;
                default: return System.Windows.Forms.DockStyle.None;
            }
        }

        /// <summary>The group the panel sits in; setting it moves the panel into that group's Panels.</summary>
        public UIPanelGroup ParentGroup
        {
            get { return parentGroup; }
            set
            {
                if (parentGroup == value)
                    return;
                if (parentGroup != null)
                    parentGroup.Panels.Remove(this);
                parentGroup = value;
                if (value != null && !value.Panels.Contains(this))
                    value.Panels.Add(this);
            }
        }

        /// <summary>Changing it tells the manager before (it may cancel) and after.</summary>
        public bool AutoHide
        {
            get { return autoHide; }
            set
            {
                if (autoHide == value)
                    return;
                if (PanelManager != null && !PanelManager.RaiseAutoHideChanging(this))
                    return;
                autoHide = value;
                if (PanelManager != null)
                    PanelManager.RaiseAutoHideChanged(this);
            }
        }

        private bool closed;

        /// <summary>A closed panel is hidden; opening it shows it again.</summary>
        public bool Closed
        {
            get { return closed; }
            set { closed = value; Visible = !value; }
        }

        /// <summary>Whether the panel is to be shown: Visible as last set, whatever its parent's state.</summary>
        internal bool Shown { get; private set; } = true;

        /// <summary>A panel hidden or shown again in a group shows or hides its place there.</summary>
        protected override void SetVisibleCore(bool value)
        {
            Shown = value;
            base.SetVisibleCore(value);
            if (parentGroup != null)
                parentGroup.ArrangePanels();
        }

        public Janus.Windows.UI.InheritableBoolean CaptionVisible { get; set; }

        /// <summary>The key of the panel's image in the manager's image list.</summary>
        public string ImageKey { get; set; }

        /// <summary>Docked, floating or auto-hidden; auto-hide follows AutoHide.</summary>
        public PanelDockState DockState
        {
            get { return AutoHide ? PanelDockState.AutoHide : PanelDockState.Docked; }
            set { AutoHide = value == PanelDockState.AutoHide || value == PanelDockState.AutoHidden; }
        }
    }
}
