// Stands in for DevExpress.XtraBars.BarDockControl (outside code that can't be had): the strip along one
// side of a form where its bar manager's tool bars dock; a plain control that keeps its manager.
namespace DevExpress.XtraBars
{
    public class BarDockControl : System.Windows.Forms.Control
    {
        public BarManager Manager { get; set; }
    }
}
