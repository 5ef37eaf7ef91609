// Stands in for DevExpress.XtraBars.Docking.DockPanel (outside code that can't be had): a dockable panel, a plain WinForms panel that keeps its dock settings
namespace DevExpress.XtraBars.Docking
{
    public class DockPanel : System.Windows.Forms.Panel
    {
        private DevExpress.Utils.AppearanceObject appearance;
        private DevExpress.XtraBars.BarItemImageOptions imageOptions;
        private DockVisibility visibility = DockVisibility.Visible;

        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance ?? (appearance = new DevExpress.Utils.AppearanceObject()); } }
        public System.Guid ID { get; set; }
        public DevExpress.XtraBars.BarItemImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new DevExpress.XtraBars.BarItemImageOptions()); } }
        public System.Drawing.Size OriginalSize { get; set; }
        public DockingStyle SavedDock { get; set; }
        public int SavedIndex { get; set; }
        public DockPanel SavedParent { get; set; }
        public bool SavedTabbed { get; set; }
        public bool FloatVertical { get; set; }
        public int ImageIndex { get { return ImageOptions.ImageIndex; } set { ImageOptions.ImageIndex = value; } }

        /// <summary>Whether the panel's child panels show as tabs, and the one shown.</summary>
        public bool Tabbed { get; set; }
        public DockPanel ActiveChild { get; set; }

        private const int CaptionHeight = 18;

        /// <summary>The panels docked inside this one (a container's), in order.</summary>
        private System.Collections.Generic.List<DockPanel> ChildPanels()
        {
            var panels = new System.Collections.Generic.List<DockPanel>();
            foreach (System.Windows.Forms.Control control in Controls) { var panel = control as DockPanel; if (panel != null) panels.Add(panel); }
            return panels;
        }

        /// <summary>A container lays out its panels: tabbed, each fills it above a row of tabs (the active one on
        /// top); else they share it, one below the other. A panel of its own shows its caption on top and its
        /// content below.</summary>
        protected override void OnLayout(System.Windows.Forms.LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            var panels = ChildPanels();
            if (panels.Count == 0)
            {
                foreach (System.Windows.Forms.Control control in Controls)
                    if (control.Dock == System.Windows.Forms.DockStyle.None) control.SetBounds(0, CaptionHeight, Width, System.Math.Max(0, Height - CaptionHeight));
                return;
            }
            for (int i = 0; i < panels.Count; i++)
            {
                if (Tabbed) panels[i].SetBounds(0, 0, Width, System.Math.Max(0, Height - CaptionHeight));
                else panels[i].SetBounds(0, i * Height / panels.Count, Width, Height / panels.Count);
            }
            if (Tabbed) (ActiveChild ?? panels[0]).BringToFront();
        }

        /// <summary>The caption of a panel of its own; a tabbed container's tabs (its panels' captions).</summary>
        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            base.OnPaint(e);
            var panels = ChildPanels();
            if (panels.Count == 0)
            {
                var caption = new System.Drawing.Rectangle(0, 0, Width, CaptionHeight);
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.InactiveCaption, caption);
                System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Text, Font, caption, System.Drawing.SystemColors.InactiveCaptionText, System.Windows.Forms.TextFormatFlags.Left | System.Windows.Forms.TextFormatFlags.VerticalCenter);
            }
            else if (Tabbed)
            {
                for (int i = 0; i < panels.Count; i++)
                {
                    System.Drawing.Rectangle tab = TabBounds(i, panels.Count);
                    if (panels[i] == (ActiveChild ?? panels[0])) e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Window, tab);
                    e.Graphics.DrawRectangle(System.Drawing.SystemPens.ControlDark, tab);
                    System.Windows.Forms.TextRenderer.DrawText(e.Graphics, panels[i].Text, Font, tab, System.Drawing.SystemColors.ControlText, System.Windows.Forms.TextFormatFlags.HorizontalCenter | System.Windows.Forms.TextFormatFlags.VerticalCenter);
                }
            }
        }

        private System.Drawing.Rectangle TabBounds(int index, int count)
        {
            int width = Width / count;
            return new System.Drawing.Rectangle(index * width, Height - CaptionHeight, width - 1, CaptionHeight - 1);
        }

        /// <summary>A click on a tabbed container's tab brings that panel to the front.</summary>
        protected override void OnMouseClick(System.Windows.Forms.MouseEventArgs e)
        {
            base.OnMouseClick(e);
            var panels = ChildPanels();
            if (!Tabbed || panels.Count == 0) return;
            for (int i = 0; i < panels.Count; i++)
            {
                if (!TabBounds(i, panels.Count).Contains(e.Location)) continue;
                ActiveChild = panels[i];
                PerformLayout();
                Invalidate();
            }
        }

        /// <summary>Hidden and auto-hidden panels are not shown.</summary>
        public DockVisibility Visibility
        {
            get { return visibility; }
            set { visibility = value; Visible = value == DockVisibility.Visible; }
        }
    }
}
