// Stands in for DevExpress.XtraEditors.DropDownButton (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class DropDownButton : System.Windows.Forms.Button
    {
    }
}
