// Stands in for DevExpress.XtraEditors.HyperLinkEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class HyperLinkEdit : System.Windows.Forms.TextBox
    {
        public event System.EventHandler<DevExpress.XtraEditors.Controls.OpenLinkEventArgs> OpenLink;

    }
}
