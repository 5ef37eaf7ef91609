// Stands in for DevExpress.XtraBars.BarAndDockingController (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class BarAndDockingController
    {
    }
}
