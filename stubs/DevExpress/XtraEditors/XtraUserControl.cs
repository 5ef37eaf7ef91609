// Stands in for DevExpress.XtraEditors.XtraUserControl (outside code that can't be had): a user control.
namespace DevExpress.XtraEditors
{
    public class XtraUserControl : System.Windows.Forms.UserControl
    {
    }
}
