// Stands in for DevExpress.XtraEditors.XtraForm (outside code that can't be had): a form.
namespace DevExpress.XtraEditors
{
    public class XtraForm : System.Windows.Forms.Form
    {
    }
}
