// Stands in for DevExpress.XtraBars.Docking.ControlContainer (outside code that can't be had): the container inside a dock panel.
namespace DevExpress.XtraBars.Docking
{
    public class ControlContainer : System.Windows.Forms.Panel
    {
    }
}
