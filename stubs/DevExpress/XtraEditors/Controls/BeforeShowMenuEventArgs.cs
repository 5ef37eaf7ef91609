// Stands in for DevExpress.XtraEditors.Controls.BeforeShowMenuEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace DevExpress.XtraEditors.Controls
{
    public class BeforeShowMenuEventArgs : System.EventArgs
    {
    }
}
