// Stands in for DevExpress.XtraEditors.Controls.ClosedEventArgs (outside code that can't be had): the event data of
// an editor's Closed (its drop-down closed).
namespace DevExpress.XtraEditors.Controls
{
    public class ClosedEventArgs : System.EventArgs
    {
    }
}
