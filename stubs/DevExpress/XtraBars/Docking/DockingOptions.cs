// Stands in for DevExpress.XtraBars.Docking.DockingOptions (outside code that can't be had): what a dock manager shows on its panels, as set
namespace DevExpress.XtraBars.Docking
{
    public class DockingOptions
    {
        public bool ShowCaptionImage { get; set; }
        public bool ShowCloseButton { get; set; } = true;
    }
}
