// Stands in for DevExpress.XtraTab.TabPageChangingEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace DevExpress.XtraTab
{
    public class TabPageChangingEventArgs : System.EventArgs
    {
    }
}
