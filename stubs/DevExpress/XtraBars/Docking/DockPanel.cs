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

        /// <summary>Hidden and auto-hidden panels are not shown.</summary>
        public DockVisibility Visibility
        {
            get { return visibility; }
            set { visibility = value; Visible = value == DockVisibility.Visible; }
        }
    }
}
