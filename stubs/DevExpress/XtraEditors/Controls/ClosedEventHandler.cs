// Stands in for DevExpress.XtraEditors.Controls.ClosedEventHandler (outside code that can't be had): the handler of an
// editor's Closed.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ClosedEventHandler(object sender, ClosedEventArgs e);
}
