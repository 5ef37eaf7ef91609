// Stands in for DevExpress.XtraEditors.ListBoxDrawItemEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ListBoxDrawItemEventArgs : System.EventArgs
    {
    }
}
