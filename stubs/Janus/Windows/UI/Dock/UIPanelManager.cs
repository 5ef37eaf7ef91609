// Stands in for Janus.Windows.UI.Dock.UIPanelManager (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Dock
{
    public class UIPanelManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        /// <summary>The designer brackets its settings with these; when they end, the manager docks its navigator groups.</summary>
        public void BeginInit() { }
        public void EndInit() { DockPanels(); }

        /// <summary>
        /// Docks each top-level group in the Outlook-navigator style as the designer's panel info says: its side
        /// of the container, its width (left, right) or height (top, bottom), and whether it shows (never while
        /// Closed); the group then lays out its panels. Other panels keep the place the designer gives them:
        /// docked by their info, the calendar's schedule left its view (its info's sides disagree with the
        /// designer's placement there).
        /// </summary>
        private void DockPanels()
        {
            foreach (UIPanelBase panel in panels)
            {
                object[] info;
                if (!panelInfo.TryGetValue(panel.Id, out info) || System.Array.IndexOf(info, PanelGroupStyle.OutlookNavigator) < 0)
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
                    KeepBehindFill(panel);
                }
                UIPanelGroup group = panel as UIPanelGroup;
                if (group != null)
                    group.ArrangeNavigator();
            }
        }

        /// <summary>A docked panel takes its edge before the container's filling controls, which get what is left.</summary>
        private static void KeepBehindFill(UIPanelBase panel)
        {
            System.Windows.Forms.Control container = panel.Parent;
            if (container == null || panel.Dock == System.Windows.Forms.DockStyle.Fill)
                return;
            int fill = -1;
            foreach (System.Windows.Forms.Control control in container.Controls)
                if (control != panel && control.Dock == System.Windows.Forms.DockStyle.Fill)
                    fill = System.Math.Max(fill, container.Controls.GetChildIndex(control));
            if (fill > container.Controls.GetChildIndex(panel))
                container.Controls.SetChildIndex(panel, fill);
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

        public System.Windows.Forms.ImageList ImageList { get; set; }
        public System.Windows.Forms.ImageList LargeImageList { get; set; }
        public string SettingsKey { get; set; }
        public PanelVisualStyle VisualStyle { get; set; }

        private readonly PanelPadding panelPadding = new PanelPadding();
        public PanelPadding PanelPadding { get { return panelPadding; } }

        private readonly System.Collections.Generic.Dictionary<System.Guid, object[]> panelInfo = new System.Collections.Generic.Dictionary<System.Guid, object[]>();

        // The designer's record of where each panel (by Id) docks or floats; kept for the panels as given.
        public void BeginPanelInfo() { panelInfo.Clear(); }
        public void EndPanelInfo() { }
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
