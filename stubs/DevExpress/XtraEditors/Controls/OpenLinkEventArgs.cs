// Stands in for DevExpress.XtraEditors.Controls.OpenLinkEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace DevExpress.XtraEditors.Controls
{
    public class OpenLinkEventArgs : System.EventArgs
    {
    }
}
