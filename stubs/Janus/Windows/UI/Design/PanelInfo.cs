// Stand-in helper: the IPanelInfo of one panel, read from the panel itself (state 0 shown, 1 auto-hide, 2 closed).
using System;
using System.Collections;
using System.Drawing;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{

    public class PanelInfo : IPanelInfo
    {
        private readonly UIPanelBase panel;
        private readonly IPanelInfo parent;

        public PanelInfo(UIPanelBase panel, IPanelInfo parent)
        {
            this.panel = panel;
            this.parent = parent;
        }

        public Guid PanelId { get { return panel.Id; } }
        public PanelDockStyle DockStyle { get { return panel.DockStyle; } }
        public Size Size { get { return panel.Size; } }
        public Point FloatingLocation { get { return panel.Location; } }
        public int CurrentState { get { return !panel.Visible ? 2 : panel.AutoHide ? 1 : 0; } }
        public bool IsGroup { get { return panel is UIPanelGroup; } }
        public bool IsStaticGroup { get { return IsGroup && ((UIPanelGroup)panel).StaticGroup; } }
        public PanelGroupStyle GroupStyle { get { return IsGroup ? ((UIPanelGroup)panel).GroupStyle : PanelGroupStyle.Tab; } }
        public IPanelInfo Parent { get { return parent; } }

        public int TileSize
        {
            get { return parent != null && parent.GroupStyle == PanelGroupStyle.TiledHorizontal ? panel.Width : panel.Height; }
        }

        public IEnumerable Children
        {
            get
            {
                ArrayList children = new ArrayList();
                if (IsGroup)
                    foreach (UIPanelBase child in ((UIPanelGroup)panel).Panels)
                        children.Add(new PanelInfo(child, this));
                return children;
            }
        }
    }
}
