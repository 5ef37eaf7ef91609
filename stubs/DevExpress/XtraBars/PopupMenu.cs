// Stands in for DevExpress.XtraBars.PopupMenu (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class PopupMenu : System.ComponentModel.Component
    {
    }
}
