// Stands in for Janus.Windows.UI.Dock.UIPanelManager (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Dock
{
    public class UIPanelManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        private bool initializing;

        /// <summary>The designer brackets its settings with these; when they end, the manager docks its panels.</summary>
        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; DockPanels(); }

        /// <summary>
        /// Docks each top-level panel (or group) as the designer's panel info says: its side of the container,
        /// its width (left, right) or height (top, bottom), and whether it shows (never while Closed); each group
        /// (at any depth) then lays out its panels in the style its info gives. The panels dock inside the container's
        /// other docked controls, in the manager's order (the first outermost), and the container's filling controls
        /// get what is left. Panels with no docking info (floating) keep the place the designer gives them.
        /// </summary>
        private void DockPanels()
        {
            foreach (UIPanelBase panel in panels)
            {
                object[] info;
                if (!panelInfo.TryGetValue(panel.Id, out info))
                    continue;
                int side = System.Array.FindIndex(info, o => o is PanelDockStyle);
                int size = System.Array.FindIndex(info, o => o is System.Drawing.Size);
                if (side >= 0 && size >= 0)
                {
                    PanelDockStyle dockStyle = (PanelDockStyle)info[side];
                    System.Drawing.Size extent = (System.Drawing.Size)info[size];
                    panel.DockStyle = dockStyle;
                    if (dockStyle == PanelDockStyle.Left || dockStyle == PanelDockStyle.Right)
                        panel.Width = extent.Width;
                    else if (dockStyle == PanelDockStyle.Top || dockStyle == PanelDockStyle.Bottom)
                        panel.Height = extent.Height;
                    panel.Visible = (bool)info[info.Length - 1] && !panel.Closed;
                    if (panel.Parent != null && dockStyle != PanelDockStyle.Fill)
                        panel.Parent.Controls.SetChildIndex(panel, 0);
                    if (!docked.Contains(panel))
                        docked.Add(panel);
                }
            }
            LayOutGroups(panels);
            if (ContainerControl == null)
                return;
            foreach (System.Windows.Forms.Control control in new System.Collections.ArrayList(ContainerControl.Controls))
                if (control.Dock == System.Windows.Forms.DockStyle.Fill && (!(control is UIPanelBase) || ((UIPanelBase)control).DockStyle == PanelDockStyle.Fill))
                    ContainerControl.Controls.SetChildIndex(control, 0);
            ContainerControl.PerformLayout();
        }

        /// <summary>Each group (at any depth) whose panel info gives a group style is laid out in that style.</summary>
        private void LayOutGroups(System.Collections.Generic.IEnumerable<UIPanelBase> list)
        {
            foreach (UIPanelBase panel in list)
            {
                UIPanelGroup group = panel as UIPanelGroup;
                if (group == null)
                    continue;
                object[] info;
                int style = panelInfo.TryGetValue(group.Id, out info) ? System.Array.FindIndex(info, o => o is PanelGroupStyle) : -1;
                if (style >= 0)
                    group.LayOut((PanelGroupStyle)info[style]);
                LayOutGroups(group.Panels);
            }
        }

        /// <summary>The panels the manager docks.</summary>
        private readonly System.Collections.Generic.List<UIPanelBase> docked = new System.Collections.Generic.List<UIPanelBase>();

        /// <summary>
        /// Where no control of the container fills it, its innermost shown docked panel (the last docked) fills the
        /// space the others leave; each layout of the container (a panel closed, shown or docked elsewhere) settles it again.
        /// </summary>
        private void ContainerLayout(object sender, System.Windows.Forms.LayoutEventArgs e)
        {
            System.Windows.Forms.Control container = (System.Windows.Forms.Control)sender;
            UIPanelBase innermost = null;
            bool filled = false;
            foreach (System.Windows.Forms.Control control in container.Controls)
            {
                UIPanelBase panel = control as UIPanelBase;
                if (panel == null || !docked.Contains(panel))
                    filled |= control.Dock == System.Windows.Forms.DockStyle.Fill;
                else if (panel.DockStyle == PanelDockStyle.Fill)
                    filled = true;
                else if (innermost == null && panel.Shown)
                    innermost = panel;
            }
            foreach (UIPanelBase panel in docked)
            {
                System.Windows.Forms.DockStyle dock = panel == innermost && !filled ? System.Windows.Forms.DockStyle.Fill : UIPanelBase.DockOf(panel.DockStyle);
                if (panel.Parent == container && panel.Dock != dock)
                    panel.Dock = dock;
            }
        }

        public event System.EventHandler<Janus.Windows.UI.Dock.PanelActionEventArgs> PanelDockStateChanged;

        private readonly UIPanelCollection panels;

        public UIPanelManager()
        {
            panels = new UIPanelCollection(null, this);
        }

        public UIPanelManager(System.ComponentModel.IContainer container) : this()
        {
            if (container != null) container.Add(this);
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

        private System.Windows.Forms.Control containerControl;

        /// <summary>The control the panels dock on; its layouts settle which panel fills it.</summary>
        public System.Windows.Forms.Control ContainerControl
        {
            get { return containerControl; }
            set
            {
                if (containerControl != null)
                    containerControl.Layout -= ContainerLayout;
                containerControl = value;
                if (value != null)
                    value.Layout += ContainerLayout;
            }
        }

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

        public System.Windows.Forms.ImageList ImageList { get; set; }
        public System.Windows.Forms.ImageList LargeImageList { get; set; }
        public string SettingsKey { get; set; }
        public PanelVisualStyle VisualStyle { get; set; }

        private readonly PanelPadding panelPadding = new PanelPadding();
        public PanelPadding PanelPadding { get { return panelPadding; } }

        private readonly System.Collections.Generic.Dictionary<System.Guid, object[]> panelInfo = new System.Collections.Generic.Dictionary<System.Guid, object[]>();

        // The designer's record of where each panel (by Id) docks or floats; kept for the panels as given.
        public void BeginPanelInfo() { panelInfo.Clear(); }
        /// <summary>Without BeginInit/EndInit around them (as some designers write it), the panels dock as the info ends.</summary>
        public void EndPanelInfo() { if (!initializing) DockPanels(); }
        public void AddDockPanelInfo(System.Guid id, PanelGroupStyle groupStyle, PanelDockStyle dockStyle, bool autoHide, System.Drawing.Size size, bool visible) { panelInfo[id] = new object[] { groupStyle, dockStyle, autoHide, size, visible }; }
        public void AddDockPanelInfo(System.Guid id, System.Guid groupId, int size, bool visible) { panelInfo[id] = new object[] { groupId, size, visible }; }
        public void AddDockPanelInfo(System.Guid id, System.Guid groupId, PanelGroupStyle groupStyle, bool autoHide, int size, bool visible) { panelInfo[id] = new object[] { groupId, groupStyle, autoHide, size, visible }; }

        /// <summary>The colour of the splitters between panels, kept as set.</summary>
        public System.Drawing.Color BackColorSplitter { get; set; }
        public void AddDockPanelInfo(System.Guid id, PanelDockStyle dockStyle, System.Drawing.Size size, bool visible) { panelInfo[id] = new object[] { dockStyle, size, visible }; }
        public void AddFloatingPanelInfo(System.Guid id, System.Drawing.Point location, System.Drawing.Size size, bool visible) { if (!panelInfo.ContainsKey(id)) panelInfo[id] = new object[] { location, size, visible }; }
        public void AddFloatingPanelInfo(System.Guid id, PanelGroupStyle groupStyle, bool autoHide, System.Drawing.Point location, System.Drawing.Size size, bool visible) { if (!panelInfo.ContainsKey(id)) panelInfo[id] = new object[] { groupStyle, autoHide, location, size, visible }; }
        public void AddFloatingPanelInfo(System.Guid id, System.Guid groupId, int size, bool visible) { if (!panelInfo.ContainsKey(id)) panelInfo[id] = new object[] { groupId, size, visible }; }

        /// <summary>The panel (at any depth) with that name, or null.</summary>
        public UIPanelBase FindPanel(string name)
        {
            return FindPanel(panels, name);
        }

        private static UIPanelBase FindPanel(System.Collections.Generic.IEnumerable<UIPanelBase> list, string name)
        {
            foreach (UIPanelBase panel in list)
            {
                if (panel.Name == name)
                    return panel;
                UIPanelGroup group = panel as UIPanelGroup;
                if (group != null)
                {
                    UIPanelBase found = FindPanel(group.Panels, name);
                    if (found != null)
                        return found;
                }
            }
            return null;
        }

        public bool AllowPanelDrag { get; set; } = true;
        public bool AllowPanelDrop { get; set; } = true;
        public Janus.Windows.UI.Office2007ColorScheme Office2007ColorScheme { get; set; }
        public System.Drawing.Color Office2007CustomColor { get; set; }
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public System.Drawing.Color OfficeCustomColor { get; set; }
        public int SplitterSize { get; set; }
        public System.Drawing.Color BackColorAutoHideStrip { get; set; }
        public System.Drawing.Color BackColorGradientAutoHideStrip { get; set; }
        public System.Drawing.Color BackColorGradientSplitter { get; set; }
        /// <summary>The colours of the bars that resize docked panels.</summary>
        public System.Drawing.Color BackColorResizeBar { get; set; }
        public System.Drawing.Color BackColorGradientResizeBar { get; set; }
        public bool UseCompatibleTextRendering { get; set; }

        private readonly Janus.Windows.UI.FormatStyle tabStripFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle TabStripFormatStyle { get { return tabStripFormatStyle; } }

        private readonly TabbedMdiSettings tabbedMdiSettings = new TabbedMdiSettings();
        public TabbedMdiSettings TabbedMdiSettings { get { return tabbedMdiSettings; } }

        /// <summary>Forgets the layout settings saved under SettingsKey (the stand-in keeps none).</summary>
        public void ResetComponentSettings() { }
    }
}
