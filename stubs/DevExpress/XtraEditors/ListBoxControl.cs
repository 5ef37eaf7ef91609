// Stands in for DevExpress.XtraEditors.ListBoxControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ListBoxControl : System.Windows.Forms.ListBox
    {
    }
}
