// Stands in for DevExpress.XtraEditors.LookUpEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class LookUpEdit : System.Windows.Forms.ComboBox
    {
    }
}
