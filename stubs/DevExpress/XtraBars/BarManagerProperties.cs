// Stands in for DevExpress.XtraBars.BarManagerProperties (outside code that can't be had): the bar settings of a BarAndDockingController, kept as set.
namespace DevExpress.XtraBars
{
    public class BarManagerProperties
    {
        public bool AllowLinkLighting { get; set; } = true;
    }
}
